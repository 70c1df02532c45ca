Imports lanrinia.MyProg

''' <summary>
''' 外加工产品明细表: every outsourcing issue (外加工出库单) and receipt (外加工入库单) line of the period,
''' for one outside worker or all, as the stock movements recorded them.
''' </summary>
Public Class frmreport_wjgcpmxb
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Dt holds the table of the last search; a new table replaces it on each run.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Find_SP_Window_FLag decides both whether the product filter panel is shown and whether its
    ''' conditions are used in Find_sp.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False

    Public Sub New()
        InitializeComponent()
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_外加工产品统计表\明细表", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
        ' btnhidetablerow is hidden whenever the permission check passes.
        btnhidetablerow.Visible = False
    End Sub

    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Assigning the flag back through the property on Activated applies the panel layout
        ' again, so it matches the flag when the form regains focus.
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Each click flips the flag, and the button text and panel size follow through the
        ' property setter.
        Find_SP_Window_FLag_SetAndRet = (Not Find_SP_Window_FLag)
    End Sub

    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Me.Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Me.Find_SP_Window_FLag = value
            If value Then
                btnfind_sp.Text = "隐藏商品筛选条件▲"
                UC_find_windows_sp1.Visible = True
                ' The panel grows to the bottom of the filter control, so a Top of 40 and a Height
                ' of 120 give Pan_find a height of 160.
                Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
            Else
                btnfind_sp.Text = "增加商品筛选条件▼"
                UC_find_windows_sp1.Visible = False
                ' With the filter hidden, Pan_find shrinks to the height of pandj and only that
                ' row stays visible.
                Pan_find.Height = pandj.Height
            End If
        End Set
    End Property

    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = Mdl_公共子程序.Get_ReportFind_End_Date()
        ' The product filter control and the outside-worker picker are filled once on Load, before
        ' any search.
        Mdl_公共子程序.Fill_Uc_Find_windows_Sp(Me.UC_find_windows_sp1)
        Me.Uc_Gys1.Fill_Val()
    End Sub

    Sub Find_sp()
        Dim Rd As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Both date bounds are inclusive and are written into the SQL as text in the
            ' OC_format_DateTime format. The left join keeps movements whose product is missing
            ' from 产品信息; their product columns stay empty.
            Dim Sql As String = "select 库存动态表.日期,库存动态表.业务类型,库存动态表.单据编号,库存动态表.单位编号 as 供应商编号,库存动态表.产品编号,产品名称,[规格型号],[类别],产品信息.单位" &
                ",库存动态表.数量,库存动态表.单价,库存动态表.金额,库存动态表.仓库,库存动态表.批次 " &
                " from 库存动态表 left join 产品信息 on 库存动态表.产品编号=产品信息.产品编号" &
                " where 库存动态表.日期 >= ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "### and 库存动态表.日期 <= ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###" &
                " and 库存动态表.业务类型 in ('外加工出库单','外加工入库单')"
            ' An empty code from Uc_Gys1 means every outside worker.
            If Uc_Gys1.GetBh() <> "" Then Sql &= " and 库存动态表.单位编号='" & Replace(Uc_Gys1.GetBh(), "'", "''") & "'"
            ' Conditions typed into a hidden filter panel are ignored.
            If Find_SP_Window_FLag Then
                Dim Sp_Where As String = UC_find_windows_sp1.Get_SQLstr()
                ' The extra conditions are wrapped in parentheses so any "or" inside them stays
                ' apart from the surrounding "and" clauses: "a or b" becomes " and (a or b)".
                If Sp_Where <> "" Then Sql &= " and (" & Sp_Where & ")"
            End If
            ' Sorting by date and then id keeps lines of the same day in the order they were
            ' recorded.
            Sql &= " order by 库存动态表.日期,库存动态表.id"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(Sql, Rd)
            Dt = New DataTable
            Dt.Load(Rd)
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            ' 产品编号 is the text column of the sum row, and 数量 and 金额 are totalled.
            CLass_Dgv.T_Sumcol_Text = "产品编号"
            CLass_Dgv.T_Sumcol_hjcols = New String() {"数量", "金额"}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_Dt_Add_No()
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
        Catch ex As Exception
            MsgBox("统计出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Rd) Then Rd.Close()
            Me.Cursor = Cursors.Default
            ' The progress prompt is closed on success and on error alike.
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Function Get_Tab_Dgv_Name() As String
        ' The same name is used for the grid helper, for printing and for the column settings
        ' menu, so they all refer to one saved grid layout.
        Return Me.Name & "." & DGV.Name
    End Function

    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        Dim Frm As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "外加工产品明细表", "")
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim F As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
    End Sub

    Private Sub btnlookmx_Click(sender As Object, e As EventArgs) Handles btnlookmx.Click, DGV.DoubleClick
        ' Rows without a 单据编号 column, or with an empty number, open nothing. The document is
        ' opened with the row's own 业务类型, so issue and receipt lines each open their own kind of
        ' document.
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("单据编号") Then Exit Sub
        Dim Djbh As String = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
        If Djbh = "" Then Exit Sub
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh, DGV.CurrentRow.Cells("业务类型").Value.ToString, False, "查看", False)
    End Sub

    Private Sub btnlooksp_Click(sender As Object, e As EventArgs) Handles btnlooksp.Click
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("产品编号") Then Exit Sub
        Dim Sp As New Class_SP
        ' The current row's product code opens the product view; the check above guards against
        ' having no row or no column.
        Sp.OPEN_window_SP_Look(DGV.CurrentRow.Cells("产品编号").Value.ToString)
    End Sub

End Class
