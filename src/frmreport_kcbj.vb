Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' 库存报警: the products whose stock (in one warehouse or in all) is under their lower limit
''' (库存下限), with how many are missing; they can be passed to a new purchase order.
''' </summary>
Public Class frmreport_kcbj
    ''' <summary>
    ''' One instance serves the form's whole life and is reconfigured on each search.
    ''' </summary>
    Dim Class_Dgv As New Class_SQLRD_DT_DGV

    Public Sub New()
        InitializeComponent()
        Mdl_填充.Fill_Ck(cmbck, "库存报警", True, False)
        ' 所有仓库 is selected by default, which Find_sp treats as every warehouse.
        cmbck.Text = "所有仓库"
    End Sub

    ''' <summary>
    ''' Fills the grid; it always ends with the totals row, so one row means nothing to report.
    ''' </summary>
    Public Sub Find_sp()
        Dim rd As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Empty text, 所有仓库 and 所有 all mean every warehouse.
            Dim All_Ck As Boolean = (cmbck.Text = "" Or cmbck.Text = "所有仓库" Or cmbck.Text = "所有")
            ' For all warehouses, stock is the product's total 数量. For one warehouse it is that
            ' warehouse's 数量, and a product with no row there counts as 0 through the left join.
            Dim Kc As String = IIf(All_Ck, "cp.数量", "iif(isnull(ck.数量),0,ck.数量)")
            ' With the box checked, demand is subtracted. Stock 30, demand 20 and lower limit 15
            ' give 10 in stock and 5 below the limit.
            If chkxql.Checked Then Kc = "(" & Kc & "-cp.需求数)"
            ' The stock expression Kc is inlined into the select list, the shortfall and the where
            ' clause, so all three use the same measure.
            Dim Sql As String = "select cp.产品编号,cp.产品名称,cp.规格型号,cp.类别,cp.单位," & Kc & " as 库存数量,cp.需求数,cp.库存下限,cp.库存下限-" & Kc & " as 低于下限数量,cp.供应商,cp.进货价" &
                " from 产品信息 cp"
            If Not All_Ck Then Sql &= " left join (select 产品编号,数量 from [仓库] where 仓库='" & cmbck.Text.Replace("'", "''") & "') ck on cp.产品编号=ck.产品编号"
            ' Only active products with a positive lower limit whose stock falls under it are
            ' listed, so a limit of 0 never triggers.
            Sql &= " where cp.库存下限>0 and cp.停用=false and " & Kc & "<cp.库存下限 order by cp.产品编号"
            CNmain.RunSql(Sql, rd)
            Dim Dt As New DataTable
            Dt.Load(rd)
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_Sumcol_Text = "产品编号"
            Class_Dgv.T_Sumcol_hjcols = New String() {"库存数量", "低于下限数量"}
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Numbering is added before the totals row is appended.
            Class_Dgv.OC_Dt_Add_No()
            Class_Dgv.OC_DT_Add_SumRow("", "", "", "")
            Class_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = True
            ' 进货价 is passed to Set_DGV_YgQx as the column governed by the operator's permissions.
            Set_DGV_YgQx(DGV, New String() {"进货价"}, New String() {})
        Catch ex As Exception
            MsgBox("查询出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If rd IsNot Nothing Then rd.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub btnlooksp_Click(sender As Object, e As EventArgs) Handles btnlooksp.Click, DGV.DoubleClick
        ' Without a current row or a 产品编号 column there is nothing to open.
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("产品编号") Then Exit Sub
        Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("产品编号").Value)
        If Cpbh = "" Then Exit Sub
        Dim Sp As New Class_SP
        Sp.OPEN_window_SP_Look(Cpbh)
    End Sub

    ''' <summary>
    ''' Opens a new purchase order holding the listed products with their missing quantities.
    ''' </summary>
    Private Sub btncreat_cgdd_Click(sender As Object, e As EventArgs) Handles btncreat_cgdd.Click
        Dim InD As New Class_MyInData
        ' n is the last filled index, so -1 means nothing has been taken yet.
        Dim n As Integer = -1
        For Each r As DataGridViewRow In DGV.Rows
            If Not DGV.Columns.Contains("产品编号") Then Exit For
            Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(r.Cells("产品编号").Value)
            Dim Sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(r.Cells("低于下限数量").Value)
            ' Rows without a product code, or with nothing missing, are not passed on.
            If Cpbh = "" Or Sl <= 0 Then Continue For
            n += 1
            ' The arrays grow by one slot per taken row and stay index-aligned, each slot holding
            ' code, quantity and source text.
            ReDim Preserve InD.IN_spbh(n) : InD.IN_spbh(n) = Cpbh
            ReDim Preserve InD.IN_SL(n) : InD.IN_SL(n) = Sl
            ReDim Preserve InD.IN_Sou_Text(n) : InD.IN_Sou_Text(n) = Cpbh
        Next
        If n = -1 Then
            MsgBox("没有需要采购的产品！")
            Exit Sub
        End If
        ' IN_Rec_num gets the last index rather than the count, so three products give 2.
        InD.IN_Rec_num = n
        Dim f As frmyw_cgdd = MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购订单()
        ' If the menu routine returns no purchase order form, nothing is passed on.
        If f Is Nothing Then Exit Sub
        f.导入增加行(0, InD, False)
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "库存报警", "")
        If f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

End Class
