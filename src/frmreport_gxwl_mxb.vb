''' <summary>
''' Builds a detail report of process-material movements: it reads rows from 工序物料动态表 joined to 产品信息,
''' filtered by date range, process, business type, production task number and optional product
''' criteria. The results go into a fresh DataTable, where 合格数量 is negated for four outflow business
''' types and the values as read are kept in two hidden columns. The table is then handed to
''' CLass_Dgv for display with a sum row. The form-level fields Dt, CLass_Dgv and
''' Find_SP_Window_FLag are shared between the query, the grid handlers and the panel toggle. Load
''' must fill the filter combos before a query runs, because Find_sp compares their text against
''' fixed values.
''' </summary>
Public Class frmreport_gxwl_mxb
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New DataTable
    Dim Find_SP_Window_FLag As Boolean = False

    Public Sub New()
        Call InitializeComponent()
        ' The permission check runs after the controls exist; when it returns False the
        ' constructor calls Close and returns without further setup.
        If OC_Check_Ygqx("工序物料查看", True, "") = False Then
            Me.Close()
            Exit Sub
        End If


    End Sub
    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Re-assigns the current flag through the property so the panel height and button caption
        ' are reapplied whenever the form is activated.
        Me.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub


    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        ' Each click flips the flag, and the property setter relays out the filter panel.
        Me.Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' The setter always calls Find_SP_Windows_Disp, even when the value does not change, so
    ''' assigning the same value still refreshes the layout.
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
        ' Keeps the panel tall enough to reach the bottom edge of the product filter control
        ' whenever that control resizes.
        Me.Pan_find.Height = Me.UC_find_windows_sp1.Height + Me.UC_find_windows_sp1.Top
    End Sub
    Private Sub Find_SP_Windows_Disp()
        If Find_SP_Window_FLag = False Then
            Me.btnfind_sp.Text = "增加商品筛选条件▼"
            Me.UC_find_windows_sp1.Visible = False
            ' Collapsed state: the panel shrinks to the height of pandj, which hides the product
            ' filter area below it.
            Me.Pan_find.Height = pandj.Height
        Else
            Me.btnfind_sp.Text = "隐藏商品筛选条件▲"
            Me.UC_find_windows_sp1.Visible = True
            Me.Pan_find.Height = Me.UC_find_windows_sp1.Top + Me.UC_find_windows_sp1.Height
        End If
    End Sub
    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.DTPrq1.Value = Get_ReportFind_Start_Date()
        Me.DTPrq2.Value = Get_ReportFind_End_Date()

        ' The literal texts assigned after each fill ("所有工序", "实际录单顺序", "所有") are the exact values
        ' Find_sp treats as "no filter" or as the default sort, so they must match.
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
        Dim Frm As New frmprndgv(Me.DGV, Me.Get_Tab_Dgv_Name, "工序物料明细表", "")
        ' The print form is shown only if it was created and is not already disposed.
        If Frm Is Nothing OrElse Frm.IsDisposed = True Then
            Exit Sub
        End If
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        Me.txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        ' An empty task number skips opening the document.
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
    Sub Find_sp()
        ' The sum row totals the two hidden copy columns plus 不合格数量; 合格数量 itself is not in this
        ' list.
        Dim ColNameSumAry() As String = {"增减合格数量", "增减不合格数量", "不合格数量"}
        Dim ColNameSumText As String = "产品名称"
        Dim strwhere As String = ""
        Dim strSql As String = ""
        Dim rd As OleDb.OleDbDataReader = Nothing
        Dim drow As DataRow

        Me.Cursor = Cursors.WaitCursor
        Try

            strSql = "select 工序物料动态表.业务类型,工序物料动态表.工序,"
            ' The id column is aliased as 实际录单顺序 so it can serve both as a visible column and as
            ' the sort key.
            strSql = strSql & "产品信息.产品编号,产品名称,工序物料动态表.合格数量  ,工序物料动态表.不合格数量,产品信息.单位,工序物料动态表.日期,工序物料动态表.单据编号, [规格型号],[类别],工序物料动态表.经手人 ,工序物料动态表.制单人 ,工序物料动态表.备注,工序物料动态表.机器编号 ,工序物料动态表.id as 实际录单顺序 "
            strSql = strSql & " from 工序物料动态表  left join 产品信息 on 工序物料动态表.产品编号=产品信息.产品编号"
            strSql = strSql & _
            " where 工序物料动态表.[日期] between ###" & _
            Me.DTPrq1.Value.ToString(OC_format_DateTime) & _
            "### and ###" & _
            Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            '工序
            If Me.cmbgx.Text <> "所有工序" Then
                ' Single quotes are doubled so the selected text stays inside one SQL string
                ' literal.
                strSql = strSql & " and 工序物料动态表.[工序]='" & Replace(Me.cmbgx.Text, "'", "''") & "'"
            End If
            '商品
            If Find_SP_Window_FLag = True Then
                strwhere = Me.UC_find_windows_sp1.Get_SQLstr
            Else
                strwhere = ""
            End If
            If strwhere <> "" Then
                strSql = strSql & " and (" & strwhere & ")"
            End If
            '业务类型
            If Me.cmbywlx.Text <> "" And Me.cmbywlx.Text <> "所有" Then
                strSql = strSql & " and 业务类型='" & Replace(Me.cmbywlx.Text, "'", "''") & "'"
            End If
            '生产任务单单号
            If Me.txtscrwdh.Text <> "" Then
                strSql = strSql & " and 生产任务单_单据编号='" & Replace(Me.txtscrwdh.Text, "'", "''") & "'"
            End If

            Select Case Me.cmbdispsort.Text
                Case "实际录单顺序"
                    ' Entry order sorts by id alone; any other choice sorts by date and uses id as
                    ' the tie-breaker within the same date.
                    strSql = strSql & " order by  工序物料动态表.id"
                Case Else
                    strSql = strSql & " order by  工序物料动态表.日期,工序物料动态表.id"
            End Select

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Call CNmain.RunSql(strSql, rd)

            ' Each query builds a new DataTable, replacing the one CLass_Dgv held from the
            ' previous query.
            Dt = New DataTable
            Dt.Load(rd)
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.OC_Dt_Add_No()

            ' Moves 实际录单顺序 to the end, so the two columns added next come after it.
            Dt.Columns("实际录单顺序").SetOrdinal(Dt.Columns.Count - 1)         '实际录单顺序 放最后

            Dim co1, co2 As DataColumn

            co1 = Dt.Columns.Add("增减合格数量", GetType(Decimal)) '增减数量
            co1.SetOrdinal(Dt.Columns.Count - 1)

            co2 = Dt.Columns.Add("增减不合格数量", GetType(Decimal)) '增减数量
            co2.SetOrdinal(Dt.Columns.Count - 1)


            '增减数量
            For Each drow In Dt.Rows
                ' The copies keep the quantities exactly as read, before any sign change below.
                drow("增减合格数量") = drow("合格数量")
                drow("增减不合格数量") = drow("不合格数量")

                Select Case drow("业务类型").ToString
                    Case "工序物料流出_相同形态", "工序物料流出_物料形态转换", "生产入库单", "工序物料损耗"
                        ' Only the visible 合格数量 is negated, for example a 工序物料损耗 row read with 5
                        ' shows -5 while 增减合格数量 keeps 5; 不合格数量 is never negated.
                        drow("合格数量") = drow("合格数量") * -1
                End Select
            Next

            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = ColNameSumText
            CLass_Dgv.T_Sumcol_hjcols = ColNameSumAry

            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True

            CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Call Check_Qx()

            Dim str As String
            Dim i As Integer
            ' Colors the same four business types that were negated above, so rows with flipped
            ' signs stand out.
            For i = 0 To Me.DGV.Rows.Count - 1
                str = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("业务类型").Value)
                Select Case str
                    Case "工序物料流出_相同形态", "工序物料流出_物料形态转换", "工序物料损耗", "生产入库单"
                        Me.DGV.Rows(i).DefaultCellStyle.ForeColor = Row_Color_Fsl
                End Select
            Next

            If Me.DGV.Rows.Count > 0 Then
                ' The last grid row gets its 增减合格数量 value written into 合格数量, because 合格数量 is not
                ' one of the summed columns.
                Me.DGV.Rows(Me.DGV.Rows.Count - 1).Cells("合格数量").Value = _
                Me.DGV.Rows(Me.DGV.Rows.Count - 1).Cells("增减合格数量").Value

            End If

            ' The helper columns must exist until the sum row and the copy above are done; they
            ' are hidden only afterwards.
            Me.DGV.Columns("增减合格数量").Visible = False
            Me.DGV.Columns("增减不合格数量").Visible = False

        Catch ex As Exception
            ' Any failure while building the SQL, reading or binding ends in one message box, and
            ' the grid may be left partly filled.
            MsgBox("统计出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)
        Finally
            ' rd is still Nothing if the query was never run, so Close is called only on a reader
            ' that was obtained.
            If IsNothing(rd) = False Then
                rd.Close()
            End If
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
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
        ' This name is used as the shared key for the print form, the grid settings menu and
        ' CLass_Dgv.
        Return Me.Name & "." & Me.DGV.Name
    End Function

    ''' <summary>
    ''' 查看单据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookdj.Click
        Dim djbh As String = ""
        Dim djlx As String = ""

        ' With no current row there is nothing to open, so the user is asked to pick a row first.
        If IsNothing(Me.DGV.CurrentRow) = True Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        djbh = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
        djlx = Me.DGV.CurrentRow.Cells("业务类型").Value.ToString

        ' Only 领料出库单 and 生产入库单 rows open a document; all other business types are silently
        ' ignored.
        Select Case djlx
            Case "领料出库单", "生产入库单"
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, djlx, False, "查看", False)
            Case Else
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' 查看单据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        ' Double-clicking reuses the button handler, so it follows the same row check and type
        ' filter.
        Call btnlookdj_Click(Me.DGV, e)
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Only a right-button release passes the grid and cursor position to the shared
            ' context-menu routine.
            Call MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, Control.MousePosition, "")
        End If
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click

        Call MyProg.Mdl_公共子程序.Show_Help("车间在线物料管理")
    End Sub
End Class
