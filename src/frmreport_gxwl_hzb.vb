''' <summary>
''' 工序物料汇总表: per process step and product, the good and rejected quantities that came in, went
''' out or were lost in the period, and what is left at the step (from 工序物料动态表).
''' </summary>
Public Class frmreport_gxwl_hzb
    ''' <summary>
    ''' CLass_Dgv is reused for every query: Find_sp gives it a fresh table and grid settings each
    ''' time, and column header clicks on the grid are passed to it, so it always works on the last
    ''' result shown.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New DataTable
    ''' <summary>
    ''' Decides two things together: whether the product filter panel is shown, and whether Find_sp
    ''' adds that panel's condition to the query.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False

    Public Sub New()
        Call InitializeComponent()
        ' Without the 工序物料查看 right the form closes itself while still being built, so a caller
        ' must check IsDisposed before showing it, as this form does with the windows it opens.
        If OC_Check_Ygqx("工序物料查看", True, "") = False Then
            Me.Close()
            Exit Sub
        End If


    End Sub
    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Setting the flag again through the property redraws the button text and panel height, so
        ' each activation leaves the panel matching the flag.
        Me.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub


    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        ' Each click flips the flag, switching the product filter panel between shown and hidden.
        Me.Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' Every change of the flag goes through this setter, so the panel's look never drifts from the
    ''' flag's value.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            Call Find_SP_Windows_Disp()
        End Set
        Get
            Return Find_SP_Window_FLag
        End Get
    End Property
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the search panel just tall enough to show the product filter control whenever that
        ' control changes size.
        Me.Pan_find.Height = Me.UC_find_windows_sp1.Height + Me.UC_find_windows_sp1.Top
    End Sub
    Private Sub Find_SP_Windows_Disp()
        If Find_SP_Window_FLag = False Then
            Me.btnfind_sp.Text = "增加商品筛选条件▼"
            Me.UC_find_windows_sp1.Visible = False
            ' While hidden, the search panel shrinks to the height of pandj, leaving only the
            ' basic search fields.
            Me.Pan_find.Height = pandj.Height
        Else
            Me.btnfind_sp.Text = "隐藏商品筛选条件▲"
            Me.UC_find_windows_sp1.Visible = True
            Me.Pan_find.Height = Me.UC_find_windows_sp1.Top + Me.UC_find_windows_sp1.Height
        End If
    End Sub
    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The period starts at the program's default report range, which the user can change
        ' before querying.
        Me.DTPrq1.Value = Get_ReportFind_Start_Date()
        Me.DTPrq2.Value = Get_ReportFind_End_Date()

        Call Fill_scgx(Me.cmbgx, True)
        Me.cmbgx.Text = "所有工序"

        Call Fill_Uc_Find_windows_Sp(Me.UC_find_windows_sp1)
        Me.cmbdispsort.Items.Clear()
        Me.cmbdispsort.Items.Add("单据日期")
        Me.cmbdispsort.Items.Add("实际录单顺序")
        Me.cmbdispsort.Text = "实际录单顺序"

        Call Fill_gxwl_ywlx(Me.cmbywlx, True)
        Me.cmbywlx.Text = "所有"
    End Sub
    ''' <summary>
    ''' 打印
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim Frm As New frmprndgv(Me.DGV, Me.Get_Tab_Dgv_Name, "工序物料汇总表", "")
        If Frm Is Nothing OrElse Frm.IsDisposed = True Then
            Exit Sub
        End If
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        ' The picked 生产任务单 number goes into txtscrwdh, and Find_sp then counts only rows of that
        ' task.
        Me.txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        If Me.txtscrwdh.Text <> "" Then
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Me.txtscrwdh.Text, "生产任务单", False, "查看", False)
        End If
    End Sub
    

    ''' <summary>
    ''' 查询
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub
    ''' <summary>
    ''' Builds one grouped query per step and product over the inclusive date range, adds the
    ''' optional filters, loads the rows, works out 结存数量 and passes the table to CLass_Dgv for
    ''' display with a total row.
    ''' </summary>
    Sub Find_sp()
        Dim rd As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Outflows and losses are stored as negative quantities; they are told apart by their
            ' business type, as the detail report does, and shown positive.
            Dim Out_Types As String = "'工序物料流出_相同形态','工序物料流出_物料形态转换','生产入库单','工序物料损耗'"
            ' Example for one step and product: an inflow row of 10 adds 10 to 流入合格数量; a 生产入库单 row
            ' of -4 adds nothing to it but gives 4 to 流出合格数量 once negated; a 工序物料损耗 row of -1
            ' gives 损耗数量 1; the balance is then 10 - 4 - 1 = 5.
            Dim strSql As String = "select 工序物料动态表.工序,工序物料动态表.产品编号,产品名称,[规格型号],[类别],产品信息.单位" &
                ",sum(iif(工序物料动态表.业务类型 in (" & Out_Types & "),0,工序物料动态表.合格数量)) as 流入合格数量" &
                ",-sum(iif(工序物料动态表.业务类型 in (" & Out_Types & ") and 工序物料动态表.业务类型<>'工序物料损耗',工序物料动态表.合格数量,0)) as 流出合格数量" &
                ",-sum(iif(工序物料动态表.业务类型='工序物料损耗',工序物料动态表.合格数量,0)) as 损耗数量" &
                ",sum(工序物料动态表.不合格数量) as 不合格数量" &
                " from 工序物料动态表 left join 产品信息 on 工序物料动态表.产品编号=产品信息.产品编号" &
                " where 工序物料动态表.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            ' "所有工序" or an empty box means no step filter. Any quote in a typed value is doubled
            ' so it stays inside the SQL literal; the same holds for the two filters below.
            If cmbgx.Text <> "所有工序" And cmbgx.Text <> "" Then strSql &= " and 工序物料动态表.[工序]='" & Replace(cmbgx.Text, "'", "''") & "'"
            If cmbywlx.Text <> "" And cmbywlx.Text <> "所有" Then strSql &= " and 工序物料动态表.业务类型='" & Replace(cmbywlx.Text, "'", "''") & "'"
            If txtscrwdh.Text <> "" Then strSql &= " and 生产任务单_单据编号='" & Replace(txtscrwdh.Text, "'", "''") & "'"
            ' The product conditions apply only while the panel is shown, so conditions left in a
            ' hidden panel are ignored.
            If Find_SP_Window_FLag Then
                Dim strwhere As String = UC_find_windows_sp1.Get_SQLstr
                If strwhere <> "" Then strSql &= " and (" & strwhere & ")"
            End If
            ' Every non-summed column in the select list must appear in the group by, or the query
            ' fails.
            strSql &= " group by 工序物料动态表.工序,工序物料动态表.产品编号,产品名称,[规格型号],[类别],产品信息.单位 order by 工序物料动态表.工序,工序物料动态表.产品编号"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(strSql, rd)
            Dt = New DataTable
            Dt.Load(rd)
            Dt.Columns.Add("结存数量", GetType(Decimal))
            ' The loop runs from the last row back because RemoveAt would shift rows that have not
            ' yet been checked. Zero-balance rows are dropped before the total row is added, so
            ' the totals count only the rows that are kept.
            For i As Integer = Dt.Rows.Count - 1 To 0 Step -1
                Dim r As DataRow = Dt.Rows(i)
                Dim Jc As Decimal = OC_DbFiledVal_Ret_DecimalVal(r("流入合格数量")) - OC_DbFiledVal_Ret_DecimalVal(r("流出合格数量")) - OC_DbFiledVal_Ret_DecimalVal(r("损耗数量"))
                r("结存数量") = Jc
                If chkhide_no_sl.Checked And Jc = 0 Then Dt.Rows.RemoveAt(i)
            Next
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.OC_Dt_Add_No()
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = "产品名称"
            ' The five quantity columns are the ones totalled, 结存数量 included.
            CLass_Dgv.T_Sumcol_hjcols = New String() {"流入合格数量", "流出合格数量", "损耗数量", "不合格数量", "结存数量"}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Call Check_Qx()
        Catch ex As Exception
            MsgBox("统计出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)
        Finally
            ' rd starts as Nothing, so if the query fails before RunSql fills it, Close is
            ' skipped; the cursor and busy prompt are reset in every case.
            If Not IsNothing(rd) Then rd.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()

    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    ''' <summary>
    ''' 关闭
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 表格设置
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim FrmDgvmenu As frmDgvMenu
        ' The grid settings are stored under Get_Tab_Dgv_Name, the same key used for printing and
        ' by CLass_Dgv, so changes follow this grid.
        FrmDgvmenu = New frmDgvMenu(Me, Me.DGV, Me.Get_Tab_Dgv_Name, Nothing, Nothing)
        FrmDgvmenu.Left = MousePosition.X
        FrmDgvmenu.Top = MousePosition.Y
        FrmDgvmenu.ShowDialog()
        FrmDgvmenu.Dispose()

        Call Check_Qx()
    End Sub

    ''' <summary>
    ''' 获取(统一加工)表格名称
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Tab_Dgv_Name() As String
        Return Me.Name & "." & Me.DGV.Name
    End Function

    ''' <summary>
    ''' 查看单据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookdj.Click
        ' Before the first query the grid has no columns, so this check also stops the button from
        ' working on an empty grid.
        If IsNothing(Me.DGV.CurrentRow) = True OrElse Not DGV.Columns.Contains("产品编号") Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        ' The detail report opens on the same period, task and step, for the row's product.
        Dim f As New frmreport_gxwl_mxb
        If f Is Nothing OrElse f.IsDisposed Then Exit Sub
        ' The detail window is shown first, and its fields are filled afterwards; only the step is
        ' taken from the selected row, and then its own query runs.
        f.Show()
        f.DTPrq1.Value = DTPrq1.Value
        f.DTPrq2.Value = DTPrq2.Value
        f.txtscrwdh.Text = txtscrwdh.Text
        f.cmbgx.Text = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("工序").Value)
        f.Find_sp()
    End Sub
    ''' <summary>
    ''' 查看单据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        ' A double click does the same as the 查看单据 button.
        Call btnlookdj_Click(Me.DGV, e)
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' A right click is passed to the shared grid right-click handler.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, Control.MousePosition, "")
        End If
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click

        Call MyProg.Mdl_公共子程序.Show_Help("车间在线物料管理")
    End Sub
End Class
