Imports System.Data.OleDb

''' <summary>
''' 工序单价表: a product's piece-rate unit price for each production process ([产品工序单价]),
''' which 录入计件工资 reads; saved through Class_SP.Jjgz_Save.
''' </summary>
Public Class frmyw_yg_gxdjb

    ''' <summary>
    ''' Passing False skips the permission check. When the check fails, the form closes and the
    ''' process list below is never filled.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        If Check_Qx_Flag Then
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("更改商品", True, "") = False Then Me.Close() : Exit Sub
        End If
        ' A temporary ComboBox is filled only to borrow the items from Fill_scgx; each item is
        ' copied as text into the grid's process column.
        Dim cmb As New ComboBox
        Mdl_填充.Fill_scgx(cmb, False)
        For Each it As Object In cmb.Items
            colgx.Items.Add(it.ToString)
        Next
    End Sub

    Private Sub BtnSelect_cpbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_cpbh.Click
        Dim Bh() As String = MyProg.Mdl_公共子程序.Select_cpbh("单选", txtcpbh.Text)
        ' A cancelled or empty selection leaves the current product code and grid as they are.
        If IsNothing(Bh) OrElse Bh.Length = 0 Then Exit Sub
        txtcpbh.Text = Bh(0)
        Load_Gxdj()
    End Sub

    Private Sub txtcpbh_KeyDown(sender As Object, e As KeyEventArgs) Handles txtcpbh.KeyDown
        If e.KeyCode = Keys.Enter Then Load_Gxdj()
    End Sub

    Private Sub Load_Gxdj()
        Dim cn As OleDbConnection = Nothing
        Dim rd As OleDbDataReader = Nothing
        ' The grid is cleared before the query, so it stays empty if loading fails.
        DGV.Rows.Clear()
        Try
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("select 产品名称 from [产品信息] where 产品编号=?", cn)
            cmd.Parameters.AddWithValue("@cpbh", txtcpbh.Text)
            lbcpmc.Text = OC_DbFiledVal_Ret_StrVal(cmd.ExecuteScalar())
            cmd = New OleDbCommand("select 生产工序,单价,备注 from [产品工序单价] where 产品编号=?", cn)
            cmd.Parameters.AddWithValue("@cpbh", txtcpbh.Text)
            rd = cmd.ExecuteReader()
            While rd.Read
                ' A process stored for this product but missing from the column's list is added
                ' first, so the combo cell can hold the loaded value.
                If Not colgx.Items.Contains(rd("生产工序").ToString) Then colgx.Items.Add(rd("生产工序").ToString)
                DGV.Rows.Add(rd("生产工序").ToString, rd("单价"), rd("备注").ToString)
            End While
        Catch ex As Exception
            MessageBox.Show("读取工序单价出错！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        DGV.EndEdit()
        ' Saving needs both a code and a loaded product name.
        If txtcpbh.Text = "" OrElse lbcpmc.Text = "" Then
            MessageBox.Show("请先选择产品！")
            Exit Sub
        End If
        ' Rows with a blank process are skipped, so three rows with one blank give a two-element
        ' array, indexes 0 and 1. If every row is blank, Gxdj stays Nothing when it is passed to
        ' Jjgz_Save.
        Dim Gxdj() As Class_SP._GxJjDj = Nothing
        Dim n As Integer = -1
        For Each r As DataGridViewRow In DGV.Rows
            If r.IsNewRow OrElse OC_DbFiledVal_Ret_StrVal(r.Cells(0).Value) = "" Then Continue For
            n += 1
            ReDim Preserve Gxdj(n)
            Gxdj(n).Cpbh = txtcpbh.Text
            Gxdj(n).Scgx = r.Cells(0).Value.ToString
            Gxdj(n).Dj = OC_DbFiledVal_Ret_DecimalVal(r.Cells(1).Value)
            Gxdj(n).Bz = OC_DbFiledVal_Ret_StrVal(r.Cells(2).Value)
        Next
        Dim Cls As New Class_SP
        ' Jjgz_Save runs inside one transaction. A False result or an exception rolls it back.
        CNmain.BeginTransaction()
        Try
            If Cls.Jjgz_Save(txtcpbh.Text, Gxdj) = False Then CNmain.Rollback() : Exit Sub
            CNmain.Commit()
            MessageBox.Show("工序单价已保存。")
        Catch ex As Exception
            CNmain.Rollback()
            MessageBox.Show("保存工序单价失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
