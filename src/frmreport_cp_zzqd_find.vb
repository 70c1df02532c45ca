Imports System.Data.OleDb
Imports lanrinia.MyProg
''' <summary>
''' 产品组装清单查询: the parts list (产品组装表) of every assembled product the find panel picks,
''' one row a part with its stock and cost, and a subtotal of the part costs under each product.
''' </summary>
Public Class frmreport_cp_zzqd_find
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private Dt As New DataTable

    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        ' The subtotal box is ticked at load, so the first query shows one subtotal row under each
        ' assembled product.
        chksubtotal.Checked = True
    End Sub

    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(Me.DGV, Get_Tab_Dgv_Name, "产品组装清单", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim Dr As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' 产品组装表.产品编号 is the assembled product, 组装产品编号 one of its parts.
            Dim sql As String = "select zz.产品编号 as 成品编号,cp0.产品名称 as 成品名称,zz.组装产品编号 as 产品编号,cp.产品名称,cp.规格型号,cp.单位,zz.组装数量,cp.数量 as 库存数,cp.成本单价,zz.组装数量*cp.成本单价 as 成本金额,zz.备注,zz.可替用产品编号"
            sql &= " from (产品组装表 as zz left join 产品信息 as cp0 on zz.产品编号=cp0.产品编号) left join 产品信息 as cp on zz.组装产品编号=cp.产品编号"
            Dim Where As String = UC_find_windows_sp1.Get_SQLstr()
            ' The find panel's condition is applied to 产品信息 inside a subquery. It therefore
            ' chooses which assembled products are listed, not which parts. An empty condition
            ' lists every assembly.
            If Where <> "" Then sql &= " where zz.产品编号 in (select 产品编号 from 产品信息 where (" & Where & "))"
            ' Sorting by 产品编号 keeps each product's parts together, which the subtotal on 成品编号
            ' depends on. zz.id orders the parts within a product.
            sql &= " order by zz.产品编号,zz.id"
            CNmain.RunSql(sql, Dr)
            Dt = New DataTable
            Dt.Load(Dr)
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
            Next
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "成品编号"
            CLass_Dgv.T_Sumcol_hjcols = New String() {"成本金额"}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The subtotal rows and the total row are added to Dt before OC_Dt_To_Dgv binds it, so
            ' the grid shows them.
            If chksubtotal.Checked Then CLass_Dgv.OC_DT_Add_xjRow(False, "", "", "", "")
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Call Set_DGV_YgQx(DGV, New String() {"成本单价", "成本金额"}, New String() {"库存数"})
        Catch ex As Exception
            ' Closing the prompt here, before the message box, keeps the error from being shown
            ' behind it. Finally calls the close again.
            Prompt_Proc_Close()
            MsgBox("查询出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Function Get_Tab_Dgv_Name() As String
        Return Me.Name & "." & Me.DGV.Name
    End Function
    Private Sub btnlooksp_Click(sender As System.Object, e As System.EventArgs) Handles btnlooksp.Click, DGV.DoubleClick
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' "产品编号" in this grid is the alias of the part code, so this opens the part, not the
        ' assembled product.
        Dim bh As String = OC_DbFiledVal_Ret_StrVal(Me.DGV.CurrentRow.Cells("产品编号").Value)
        If bh = "" Then Exit Sub
        Dim Class_SP As New Class_SP
        Class_SP.OPEN_window_SP_Look(bh)
    End Sub
    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        Dim F As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then proc_dgv_mouse_right(sender, e, MousePosition, "")
    End Sub
End Class
