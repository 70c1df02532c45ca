Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' 库存查询: the stock of each product in each warehouse (or in one), with its value at cost and its
''' stock limits.
''' </summary>
Public Class frmreport_spkc
    ''' <summary>
    ''' Class_Dgv is kept for the life of the form, and each Find_sp call sets all of its properties
    ''' again before the grid is filled.
    ''' </summary>
    Dim Class_Dgv As New Class_SQLRD_DT_DGV

    Public Sub New()
        InitializeComponent()
        ' Without the 查看商品库存 right the constructor closes the form before it is shown, which
        ' disposes it, so a caller can test IsDisposed before showing it.
        If Not MyYgxx.OC_Check_Ygqx("查看商品库存", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Mdl_填充.Fill_Ck(cmbck, "库存查询", True, True)
        ' The first warehouse is picked only when the list has items and nothing is already
        ' chosen.
        If cmbck.Items.Count > 0 And cmbck.Text = "" Then cmbck.SelectedIndex = 0
        Mdl_填充.Fill_Splb(cmblb)
        ' The "所有类别" entry at index 0 means "no category filter" to Find_sp.
        cmblb.Items.Insert(0, "所有类别")
        cmblb.Text = "所有类别"
    End Sub

    Public Sub Find_sp()
        Dim rd As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Each filter below adds one " and ..." clause after "where 1=1", so any mix of
            ' filters, or none, gives valid SQL. 库存金额 is worked out per row, so 12 units at a cost
            ' of 3.5 give 42.
            Dim Sql As String = "select ck.仓库,ck.产品编号,cp.产品名称,cp.规格型号,cp.类别,cp.单位,ck.数量 as 库存数量,ck.报损数,cp.成本单价,ck.数量*cp.成本单价 as 库存金额,cp.库存下限,cp.库存上限,cp.货架号" &
                " from [仓库] ck inner join 产品信息 cp on ck.产品编号=cp.产品编号 where 1=1"
            ' Empty text, 所有仓库 and 所有 all mean every warehouse. Single quotes are doubled so a
            ' name like A'B stays inside the literal as A''B.
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" And cmbck.Text <> "所有" Then Sql &= " and ck.仓库='" & cmbck.Text.Replace("'", "''") & "'"
            ' The text is matched as a substring of either the product code or the product name,
            ' so "12" finds code A120 and also any name that contains 12.
            If txtcpbh.Text <> "" Then Sql &= " and (ck.产品编号 like '%" & txtcpbh.Text.Replace("'", "''") & "%' or cp.产品名称 like '%" & txtcpbh.Text.Replace("'", "''") & "%')"
            If cmblb.Text <> "" And cmblb.Text <> "所有类别" Then Sql &= " and cp.类别='" & cmblb.Text.Replace("'", "''") & "'"
            ' Only exact zero is hidden, so rows with a negative quantity still show.
            If chkhide_zero.Checked Then Sql &= " and ck.数量<>0"
            ' Sorting by product first keeps all warehouse rows of one product next to each other.
            Sql &= " order by ck.产品编号,ck.仓库"
            CNmain.RunSql(Sql, rd)
            Dim Dt As New DataTable
            Dt.Load(rd)
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_RowHeadersVisible = True
            ' The sum-row settings are assigned before OC_DT_Add_SumRow runs. They name 仓库 as the
            ' text column and the three quantity and value columns to total.
            Class_Dgv.T_Sumcol_Text = "仓库"
            Class_Dgv.T_Sumcol_hjcols = New String() {"库存数量", "报损数", "库存金额"}
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' The order of the calls is number column, then sum row, then transfer of the table
            ' into DGV.
            Class_Dgv.OC_Dt_Add_No()
            Class_Dgv.OC_DT_Add_SumRow("", "", "", "")
            Class_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = True
            ' The cost columns are handed to Set_DGV_YgQx only after OC_Dt_To_Dgv, because the
            ' grid has those columns only from then on.
            Set_DGV_YgQx(DGV, New String() {"成本单价", "库存金额"}, New String() {})
        Catch ex As Exception
            MsgBox("查询出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed here whether the query succeeded or failed.
            If rd IsNot Nothing Then rd.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function Cur_Cpbh() As String
        ' Before the first search there is no 产品编号 column, and with no current row there is
        ' nothing to read. In both cases the result is "", which the callers treat as nothing to
        ' open.
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("产品编号") Then Return ""
        Return OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("产品编号").Value)
    End Function

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    ''' <summary>
    ''' A double-click on the grid opens the same product view as the button.
    ''' </summary>
    Private Sub btnlooksp_Click(sender As Object, e As EventArgs) Handles btnlooksp.Click, DGV.DoubleClick
        If Cur_Cpbh() = "" Then Exit Sub
        Dim Sp As New Class_SP
        Sp.OPEN_window_SP_Look(Cur_Cpbh())
    End Sub

    Private Sub btnlookmx_Click(sender As Object, e As EventArgs) Handles btnlookmx.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_商品库存明细表()
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "库存查询", "")
        ' A frmprndgv that is already disposed after construction is not shown.
        If f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

End Class
