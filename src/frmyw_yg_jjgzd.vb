Imports System.Data.OleDb

''' <summary>
''' 录入计件工资: a piece-rate sheet for one product: each line an employee, a process, the quantity
''' done and the process's unit price from 工序单价表; saved under its own number in one transaction.
''' </summary>
Public Class frmyw_yg_jjgzd
    ''' <summary>
    ''' Holds the number of the sheet that was loaded or last saved. When it is set, saving passes
    ''' it to Ywdj_Del and writes the sheet again under this same number.
    ''' </summary>
    Private Sou_djbh As String = ""
    Private Work_State_str As String = ""

    ''' <summary>
    ''' The form starts with the process list for no product and 20 blank rows to type into.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        If Check_Qx_Flag Then
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("工资单_查看", True, "") = False Then Me.Close() : Exit Sub
        End If
        DTPrq.Value = Now
        Fill_scgx(colgx, "")
        DGV.Rows.Add(20)
    End Sub

    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Dim Edit As Boolean = (Work_State_str <> "查看")
        DGV.ReadOnly = Not Edit
        BtnSave.Enabled = Edit
        BtnSelect_cpbh.Enabled = Edit
        ' Only 新增 shows a number. The save takes its own number from a second GetORSet_New_Djbh
        ' call and does not read this text box.
        If Work_State_str = "新增" Then TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("计件工资", False, True)
        Return True
    End Function

    ''' <summary>
    ''' The list is filled through a throwaway ComboBox and copied as strings into the grid column,
    ''' which replaces the previous choices.
    ''' </summary>
    Private Sub Fill_scgx(ByVal col As DataGridViewComboBoxColumn, ByVal cpbh As String)
        Dim cmb As New ComboBox
        Mdl_填充.Fill_scgx_jjgx(cmb, cpbh)
        col.Items.Clear()
        For Each it As Object In cmb.Items
            col.Items.Add(it.ToString)
        Next
    End Sub

    Private Sub BtnSelect_cpbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_cpbh.Click
        Dim Bh() As String = MyProg.Mdl_公共子程序.Select_cpbh("单选", txtcpbh.Text)
        ' A cancelled selection leaves the product and the process list unchanged. Rows already
        ' entered keep their unit prices until their process cell is edited again.
        If IsNothing(Bh) OrElse Bh.Length = 0 Then Exit Sub
        txtcpbh.Text = Bh(0)
        Fill_scgx(colgx, txtcpbh.Text)
    End Sub

    Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Dim r As DataGridViewRow = DGV.Rows(e.RowIndex)
        If DGV.Columns(e.ColumnIndex).Name = "生产工序" Then
            ' The unit price is looked up for this process and the product currently in txtcpbh,
            ' so each row's price depends on the product chosen at the moment of the edit.
            r.Cells("单价").Value = MyProg.Mdl_公共子程序.Get_jjgz_dj_From_scgxANDcpbh(OC_DbFiledVal_Ret_StrVal(r.Cells("生产工序").Value), txtcpbh.Text)
        End If
        If DGV.Columns(e.ColumnIndex).Name = "工号" Then
            ' 姓名 is filled from the typed 工号 and is not part of what the save writes.
            r.Cells("姓名").Value = MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(OC_DbFiledVal_Ret_StrVal(r.Cells("工号").Value))
        End If
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' 金额 is recomputed on every row as 单价 times 数量; for example, 0.35 × 200 = 70. A zero result
    ''' leaves the cell empty, and quantities are still totalled on rows with no price.
    ''' </summary>
    Private Sub Re_Cmp_HjVal()
        Dim Hjsl As Decimal = 0, Hjje As Decimal = 0
        For Each r As DataGridViewRow In DGV.Rows
            Dim Je As Decimal = OC_DbFiledVal_Ret_DecimalVal(r.Cells("单价").Value) * OC_DbFiledVal_Ret_DecimalVal(r.Cells("数量").Value)
            r.Cells("金额").Value = IIf(Je = 0, Nothing, Je)
            Hjsl += OC_DbFiledVal_Ret_DecimalVal(r.Cells("数量").Value)
            Hjje += Je
        Next
        lbhj.Text = "合计数量：" & Hjsl.ToString & "   合计金额：" & Hjje.ToString(LOA_Str_dj_xsd)
    End Sub

    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        Dim rd As OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select * from [计件工资总表] where 单据编号='" & Replace(Djbh, "'", "''") & "'", rd)
            If Not rd.Read Then
                MessageBox.Show("没有找到计件工资单：" & Djbh)
                Return False
            End If
            Sou_djbh = Djbh
            TxtDjbh.Text = Djbh
            DTPrq.Value = OC_DbFiledVal_Ret_DateVal(rd("日期"))
            txtcpbh.Text = rd("产品编号").ToString
            txtscrwd_djbh.Text = rd("生产任务单_单据编号").ToString
            txtdjbz.Text = rd("单据备注").ToString
            rd.Close()
            rd = Nothing
            ' The process list is reloaded for the sheet's product before rows are added, because
            ' each row's process has to be one of the column's items.
            Fill_scgx(colgx, txtcpbh.Text)
            DGV.Rows.Clear()
            CNmain.RunSql("select 工号,生产工序,单价,数量,金额,备注 from [计件工资明细] where 单据编号='" & Replace(Djbh, "'", "''") & "' order by id", rd)
            While rd.Read
                ' A stored process that is no longer offered for this product is added back, so
                ' the row can still show it.
                If Not colgx.Items.Contains(rd("生产工序").ToString) Then colgx.Items.Add(rd("生产工序").ToString)
                ' Values are placed by position, so this depends on the column order 工号, 姓名, 生产工序,
                ' 单价, 数量, 金额, 备注. The names come from the current employee data.
                DGV.Rows.Add(rd("工号").ToString, MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(rd("工号").ToString), rd("生产工序").ToString, rd("单价"), rd("数量"), rd("金额"), rd("备注").ToString)
            End While
            ' Five blank rows are added for new lines. The recomputation then replaces each stored
            ' 金额 with 单价 × 数量.
            DGV.Rows.Add(5)
            Re_Cmp_HjVal()
            Return True
        Catch ex As Exception
            MessageBox.Show("读取计件工资单出错！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Function

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' EndEdit commits the open cell, and the recomputation refreshes 金额 before the rows are
        ' read.
        DGV.EndEdit()
        Re_Cmp_HjVal()
        Dim ZB As New _DJStruct_Ywdj_JJGZ_ZB
        Dim MX() As _DJStruct_Ywdj_JJGZ_Mx = Nothing
        Dim n As Integer = -1
        For Each r As DataGridViewRow In DGV.Rows
            ' Rows missing a 工号 or a process are skipped without a message.
            If OC_DbFiledVal_Ret_StrVal(r.Cells("工号").Value) = "" OrElse OC_DbFiledVal_Ret_StrVal(r.Cells("生产工序").Value) = "" Then Continue For
            ' An unknown 工号 stops the whole save before the transaction opens.
            If MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(r.Cells("工号").Value.ToString) = False Then
                MessageBox.Show("工号 " & r.Cells("工号").Value.ToString & " 不存在！")
                Exit Sub
            End If
            n += 1
            ReDim Preserve MX(n)
            MX(n).Cpbh = txtcpbh.Text
            MX(n).yggh = r.Cells("工号").Value.ToString
            MX(n).scgx = r.Cells("生产工序").Value.ToString
            MX(n).Dj = OC_DbFiledVal_Ret_DecimalVal(r.Cells("单价").Value)
            MX(n).Sl = OC_DbFiledVal_Ret_DecimalVal(r.Cells("数量").Value)
            MX(n).Je = OC_DbFiledVal_Ret_DecimalVal(r.Cells("金额").Value)
            MX(n).bz = OC_DbFiledVal_Ret_StrVal(r.Cells("备注").Value)
            MX(n).Scrwd_Djbh = txtscrwd_djbh.Text
            ZB.Hjsl += MX(n).Sl
            ZB.Hjje += MX(n).Je
        Next
        If n = -1 Then
            MessageBox.Show("您还没有录入计件工资，不能保存！")
            Exit Sub
        End If
        CNmain.BeginTransaction()
        Try
            ' When editing, the old number goes to Ywdj_Del and is reused. A new sheet takes its
            ' number from GetORSet_New_Djbh only here, after every row has passed its checks.
            If Sou_djbh <> "" Then
                If Ywdj_Del({Sou_djbh}, "计件工资", True, False, False) = False Then CNmain.Rollback() : Exit Sub
                ZB.Djbh = Sou_djbh
            Else
                ZB.Djbh = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("计件工资", True, True)
            End If
            ' The detail rows get the number only now, because it is not known until this point.
            For i As Integer = 0 To n
                MX(i).Djbh = ZB.Djbh
            Next
            ZB.Cpbh = txtcpbh.Text
            ZB.Scrwd_Djbh = txtscrwd_djbh.Text
            ZB.Rq = DTPrq.Value
            ZB.Djbz = txtdjbz.Text
            ZB.Zdr = OC_Curr_Gh
            If Ywdj_ADD_jjgz(ZB, MX) = False Then CNmain.Rollback() : Exit Sub
            CNmain.Commit()
            ' Further saves from this form then take the edit path under this number.
            Sou_djbh = ZB.Djbh
            TxtDjbh.Text = ZB.Djbh
            MessageBox.Show("计件工资单 " & ZB.Djbh & " 已保存。")
        Catch ex As Exception
            CNmain.Rollback()
            MessageBox.Show("保存计件工资单失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
