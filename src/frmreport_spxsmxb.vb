' A Windows Forms report that lists sales-outbound stock movements in a date range, filtered by
' customer and warehouse and optionally by product criteria. Find_sp builds the SQL, loads a
' DataTable, adds a row number, gross profit and margin, and passes the table to CLass_Dgv for
' subtotal and total rows and display in DGV. Check_Qx then applies per-column permissions to the
' grid. The product filter panel is shown or hidden through Find_SP_Window_FLag_SetAndRet, and its
' criteria reach the query only while that flag is set.
Imports System.Data.OleDb
Public Class frmreport_spxsmxb
    '明细
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV

    Dim Dt As DataTable = New DataTable
    Sub New()


        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not lanrinia.MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_产品销售汇总表\明细表", True, "") Then
            Me.Close()
            Exit Sub
        End If

    End Sub
    Private Sub frmpf_find_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Assigning through the property rather than the field re-runs Find_SP_Windows_Disp, so
        ' the button text and panel heights match the current flag each time the form is
        ' activated.
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    Dim Find_SP_Window_FLag As Boolean = False
    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal flag As Boolean)
            ' Change the flag only through this setter; writing the field directly would leave the
            ' button text and panel layout out of step.
            Me.Find_SP_Window_FLag = flag
            Find_SP_Windows_Disp()
        End Set
    End Property
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps Pansp ending at the bottom of the filter control and Pan_find ending at the bottom
        ' of Pansp.
        Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        Pan_find.Height = Pansp.Height + Pansp.Top
    End Sub
    Private Sub Find_SP_Windows_Disp()
        If Not Find_SP_Window_FLag Then
            btnfind_sp.Text = "增加商品筛选条件▼"
            Pansp.Visible = False
            ' With the product panel hidden, the outer panel shrinks to the height of pandj alone.
            Pan_find.Height = pandj.Height
        Else
            btnfind_sp.Text = "隐藏商品筛选条件▲"
            Pansp.Visible = True
            Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
            Pan_find.Height = Pansp.Top + Pansp.Height
        End If
    End Sub

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '载入单据时自动给单据头赋上默认值
        DTPrq1.Value = lanrinia.MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = lanrinia.MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()

        Uc_kh1.Fill_Val()
        lanrinia.MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

        Call Fill_Ck(cmbck, "", True, True)

    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click

        Dim FRM As frmprndgv = New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品销售明细表", "")
        If FRM Is Nothing OrElse FRM.IsDisposed Then Exit Sub
        FRM.ShowDialog()
        FRM.Dispose()

    End Sub

    Private Sub BtnFind_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub
    Sub Find_sp()

        DGV.DataSource = Nothing
        Dim OLEDR As OleDbDataReader = Nothing

        ' These columns are handed to CLass_Dgv as T_Sumcol_hjcols; 毛利率 is deliberately absent and
        ' is recomputed for the total row after display.
        Dim HJcolsName() As String = {"数量", "销售金额", "销售成本", "销售毛利"}
        Dim Cmp_Text As String = "产品编号"
        Dim str_sp As String = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Dim str_SQLSELECT As String
            ' Quantity, amount and cost are negated, so a movement stored as -5 shows as 5 in the
            ' report.
            str_SQLSELECT = "select  mx.日期,mx.单位名称 as 客户名称,mx.单据编号,mx.产品编号,[产品名称],[规格型号],[产品信息].[类别],[产品信息].[单位],mx.数量*-1 as 数量,mx.单价,mx.金额*-1 as 销售金额,mx.仓库,mx.成本金额*-1 as 销售成本"
            str_SQLSELECT = str_SQLSELECT & " from  库存动态表 as mx  left join 产品信息  on mx.产品编号=产品信息.产品编号"
            ' Both ends of the range are included, and both dates are formatted with
            ' OC_format_DateTime.
            str_SQLSELECT = str_SQLSELECT & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If Uc_kh1.GetBh <> "" Then
                ' Single quotes are doubled so a code containing a quote stays inside the SQL
                ' literal.
                str_SQLSELECT = str_SQLSELECT & " and mx.单位编号 ='" & Replace(Uc_kh1.GetBh, "'", "''") & "'"
            End If
            str_SQLSELECT = str_SQLSELECT & " and 业务类型 in ('销售出库单')"
            If Find_SP_Window_FLag Then
                str_sp = UC_find_windows_sp1.Get_SQLstr
            End If
            If str_sp <> "" Then
                str_SQLSELECT = str_SQLSELECT & " and " & str_sp
            End If
            ' The text 所有仓库 means no warehouse restriction.
            If cmbck.Text <> "所有仓库" Then
                str_SQLSELECT = str_SQLSELECT & " and mx.仓库='" & Replace(cmbck.Text, "'", "''") & "'"
            End If
            ' Sorting by product code, then date, keeps each product's rows adjacent.
            str_SQLSELECT = str_SQLSELECT & " order by mx.产品编号,mx.日期 "

            CNmain.RunSql(str_SQLSELECT, OLEDR)
            Dt = New DataTable
            Dt.Load(OLEDR)

            ' 序号 is inserted as the first column; the two profit columns are appended at the end.
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            Dt.Columns.Add("销售毛利", GetType(Decimal))
            Dt.Columns.Add("毛利率", GetType(Decimal))
            Dim day_dif As Integer = CInt(DateDiff(DateInterval.Day, DTPrq1.Value, DTPrq2.Value) + 1)

            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
                ' Example: a sales amount of 100 and a cost of 70 give a profit of 30, and
                ' Cmp_Mll(100, 30) gives that row's margin.
                Dt.Rows(i)("销售毛利") = Dt.Rows(i)("销售金额") - Dt.Rows(i)("销售成本")
                Dt.Rows(i)("毛利率") = lanrinia.MyProg.Mdl_公共子程序.Cmp_Mll(CDec(Dt.Rows(i)("销售金额")), CDec(Dt.Rows(i)("销售毛利")))
            Next

            Call lanrinia.MyProg.Mdl_公共子程序.set_cp_dk_state(DTPrq1.Value, DTPrq2.Value, Dt, "销售出库单")

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Cmp_Text
            CLass_Dgv.T_Sumcol_hjcols = HJcolsName
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Subtotal rows are added before the total row, so the total row is the last one.
            If chksubtotal.Checked Then
                CLass_Dgv.OC_DT_Add_xjRow(False, "", "", "", "")
            End If
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()

            ' The last grid row is the total row; its margin is rebuilt from the total sales and
            ' total profit, because 毛利率 is not one of the summed columns.
            DGV.Rows(DGV.Rows.Count - 1).Cells("毛利率").Value = lanrinia.MyProg.Mdl_公共子程序.Cmp_Mll(CDec(DGV.Rows(DGV.Rows.Count - 1).Cells("销售金额").Value), CDec(DGV.Rows(DGV.Rows.Count - 1).Cells("销售毛利").Value))

            Check_Qx()
        Catch ex As Exception
            ' Exit Sub still runs Finally, so the reader is closed and the cursor restored on
            ' error too.
            Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            If Not IsNothing(OLEDR) Then OLEDR.Close()

            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub
    Private Sub Check_Qx()
        Dim cols() As String = {"销售成本", "销售毛利", "毛利率"}
        Dim cols_hc() As String = {}
        ' The cost, profit and margin columns are passed to Set_DGV_YgQx with an empty second
        ' list.
        Call lanrinia.MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, cols, cols_hc)
    End Sub


    Private Sub BtnDgvSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim FRM As frmDgvMenu = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        FRM.Left = MousePosition.X
        FRM.Top = MousePosition.Y
        FRM.ShowDialog()
        FRM.Dispose()
        ' Permissions are re-applied after the column settings dialog closes.
        Check_Qx()
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub Look_dj()
        Dim bh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
        ElseIf DGV.CurrentRow.Index = DGV.Rows.Count - 1 Then
            MsgBox("请先在表格中选择一行！")
        Else
            bh = DGV.CurrentRow.Cells("单据编号").Value.ToString
            lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(bh, "销售出库单", False, "", False)
        End If
    End Sub
    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlook.Click
        Call Look_dj()
    End Sub

    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Call Look_dj()
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick

        ' The clicked column index is passed on to CLass_Dgv, which still holds the current table
        ' and grid.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            lanrinia.MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub

End Class
