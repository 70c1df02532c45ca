Imports System.Data.OleDb
''' <summary>
''' 库存日变动表: for each day of a date range and each product that moved, the stock at the end of
''' the day before, what came in and went out that day (库存动态表), and the stock left.
''' </summary>
Public Class frmreport_cprbdb
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New DataTable
    ''' <summary>
    ''' The flag records whether the product filter panel is open. Filter_Sql reads it, so a
    ''' condition left in a closed panel is ignored.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False

    Sub New()
        InitializeComponent()
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_产品库存汇总表\明细表", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each time the form is activated, the flag is reapplied through the property, so the panel
    ''' layout matches the flag.
    ''' </summary>
    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        Me.Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' While the panel is open, its height follows the find control's size.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        If Not Find_SP_Window_FLag Then Exit Sub
        Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        Pan_find.Height = Pansp.Height + Pansp.Top
    End Sub
    ''' <summary>
    ''' When the panel is closed, Pan_find shrinks to pandj's height. When it is open, Pansp reaches
    ''' down to the bottom of the find control and Pan_find to the bottom of Pansp.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            If Not Find_SP_Window_FLag Then
                btnfind_sp.Text = "增加商品筛选条件▼"
                Pansp.Visible = False
                Pan_find.Height = pandj.Height
            Else
                btnfind_sp.Text = "隐藏商品筛选条件▲"
                Pansp.Visible = True
                Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
                Pan_find.Height = Pansp.Top + Pansp.Height
            End If
        End Set
    End Property

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Call Mdl_填充.Fill_Ck(cmbck, "", True, True)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "库存日变动表", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub

    ''' <summary>The warehouse and product conditions shared by both queries.</summary>
    Private Function Filter_Sql(ByVal cmd As OleDbCommand) As String
        Dim s As String = ""
        If cmbck.Text <> "所有仓库" Then
            s &= " and mx.仓库=?"
            cmd.Parameters.AddWithValue("@ck", cmbck.Text)
        End If
        If Find_SP_Window_FLag AndAlso UC_find_windows_sp1.Get_SQLstr() <> "" Then s &= " and " & UC_find_windows_sp1.Get_SQLstr()
        Return s
    End Function

    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim cn As OleDbConnection = Nothing
        Dim Dr As OleDbDataReader = Nothing
        ' Only the in and out columns are totalled. Balances from different days or products would
        ' count the same stock more than once if summed.
        Dim HJcolsName() As String = {"入库数量", "出库数量"}
        Me.Cursor = Cursors.WaitCursor
        Try
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.Get_Oledb(cn)
            ' Stock of each product before the range starts.
            Dim Qc As New Dictionary(Of String, Decimal)
            Dim cmd As New OleDbCommand("", cn)
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.CommandText = "select mx.产品编号,sum(mx.数量) as sl from 库存动态表 as mx left join 产品信息 on mx.产品编号=产品信息.产品编号 where mx.日期<?" & Filter_Sql(cmd) & " group by mx.产品编号"
            Dr = cmd.ExecuteReader()
            While Dr.Read
                Qc(Dr("产品编号").ToString) = OC_DbFiledVal_Ret_DecimalVal(Dr("sl"))
            End While
            Dr.Close()

            ' A new command is built for the second query so that its parameters start empty.
            ' Filter_Sql adds the warehouse parameter again, after the two dates.
            cmd = New OleDbCommand("", cn)
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
            cmd.CommandText = "select mx.日期,mx.产品编号,mx.数量,产品信息.产品名称,产品信息.规格型号,产品信息.单位 from 库存动态表 as mx left join 产品信息 on mx.产品编号=产品信息.产品编号 where mx.日期 between ? and ?" & Filter_Sql(cmd) & " order by mx.产品编号,mx.日期"
            Dr = cmd.ExecuteReader()

            Dt = New DataTable
            For Each c As String In New String() {"日期", "产品编号", "产品名称", "规格型号", "单位"}
                Dt.Columns.Add(c, GetType(String))
            Next
            For Each c As String In New String() {"上日结存", "入库数量", "出库数量", "本日结存"}
                Dt.Columns.Add(c, GetType(Decimal))
            Next
            ' Rows come by product and time, so one product's days follow each other and its
            ' balance carries from one day to the next.
            Dim r As DataRow = Nothing
            While Dr.Read
                Dim bh As String = Dr("产品编号").ToString
                ' Only the calendar day is kept, so several movements on the same day fall into
                ' one row. Days with no movement for a product get no row.
                Dim rq As String = CDate(Dr("日期")).ToString("yyyy-MM-dd")
                Dim sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(Dr("数量"))
                ' A new row starts whenever the product or the day changes from the previous
                ' reader row.
                If r Is Nothing OrElse r("产品编号") <> bh OrElse r("日期") <> rq Then
                    Dim Last As Decimal
                    ' The opening balance is the previous row's closing balance when that row is
                    ' the same product, else the stock from Qc, else 0. For example, with Qc 20
                    ' and a day of +5 and −3, the row shows 20, 5, 3, 22, and that product's next
                    ' day opens at 22.
                    If r IsNot Nothing AndAlso r("产品编号") = bh Then
                        Last = r("本日结存")
                    ElseIf Qc.ContainsKey(bh) Then
                        Last = Qc(bh)
                    Else
                        Last = 0
                    End If
                    r = Dt.Rows.Add(rq, bh, Dr("产品名称").ToString, Dr("规格型号").ToString, Dr("单位").ToString, Last, 0D, 0D, Last)
                End If
                ' Outgoing movements are negative, so subtracting them makes 出库数量 positive; −3
                ' adds 3. A zero quantity goes to the out column and changes nothing.
                If sl > 0 Then r("入库数量") += sl Else r("出库数量") -= sl
                r("本日结存") += sl
            End While
            Dr.Close()
            Dr = Nothing
            ' The balances needed product-then-date order. Once they are computed, the rows are
            ' re-sorted by day and then product, and ToTable copies them in that order.
            Dt.DefaultView.Sort = "日期,产品编号"
            Dt = Dt.DefaultView.ToTable()
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
            Next

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            ' Subtotals are grouped on 日期 because the rows are now ordered by day.
            CLass_Dgv.T_Sumcol_Text = "日期"
            CLass_Dgv.T_Sumcol_hjcols = HJcolsName
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            If chksubtotal.Checked Then CLass_Dgv.OC_DT_Add_xjRow(False, "", "", "", "")
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            ' The two balance columns are passed in the second list, apart from the in and out
            ' columns.
            MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, New String() {}, New String() {"上日结存", "本日结存"})
        Catch ex As Exception
            Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim F As New frmDgvMenu(Me, DGV, Me.Name & "." & DGV.Name, Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "")
    End Sub
End Class
