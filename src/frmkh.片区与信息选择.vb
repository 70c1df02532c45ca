' Handlers on frmkh fill fields from pickers: a frmlb dialog set to item type "片区" supplies the
' first selected node's path for three text boxes, and Select_info, given a category name,
' supplies text for one combo box.
Imports lanrinia.MyProg

Partial Public Class frmkh
    Inherits System.Windows.Forms.Form

#Region "片区"
    Private Sub btnselect_pq_Click(sender As Object, e As EventArgs) Handles btnselect_pq.Click
        Dim frm As frmlb = New frmlb(True)

        If IsNothing(frm) OrElse frm.IsDisposed Then
            Exit Sub
        End If

        frm.Set_Item_Type = "片区"
        frm.Allow_Edit = False

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            If IsNothing(frm.select_nodes) Then
                frm.Dispose()
                Exit Sub
            End If
            If IsNothing(frm.select_nodes(0).node_path) Then
                frm.Dispose()
                Exit Sub
            End If
            ' A path with fewer than three elements exits and leaves the text boxes as they were,
            ' because only a cancelled dialog clears them.
            If frm.select_nodes(0).node_path.GetUpperBound(0) < 2 Then
                frm.Dispose()
                Exit Sub
            End If

            ' The path is copied in reverse order. Element 2 fills txtpq_gb and element 0 fills
            ' txtpq_dq, and elements past index 2 are ignored.
            txtpq_gb.Text = frm.select_nodes(0).node_path(2)
            txtpq_sf.Text = frm.select_nodes(0).node_path(1)
            txtpq_dq.Text = frm.select_nodes(0).node_path(0)
        Else
            txtpq_gb.Text = ""
            txtpq_sf.Text = ""
            txtpq_dq.Text = ""
        End If

        ' A form shown with ShowDialog is not disposed on close, so every exit path disposes it.
        frm.Dispose()

    End Sub

#End Region
    Private Sub btnselectfhfs_Click(sender As Object, e As EventArgs) Handles btnselectfhfs.Click
        Dim strfhfs As String
        strfhfs = Select_info("发货方式")
        ' An empty result keeps the combo box's current text.
        If strfhfs = "" Then Exit Sub
        cmbfhfs.Text = strfhfs
    End Sub

    Private Sub btnselectjyfw_Click(sender As Object, e As EventArgs) Handles btnselectjyfw.Click
        Dim strjyfwh As String
        strjyfwh = Select_info("经营范围")
        If strjyfwh = "" Then Exit Sub
        cmbjyfw.Text = strjyfwh
    End Sub

    Private Sub btnselectxydj_Click(sender As Object, e As EventArgs) Handles btnselectxydj.Click
        Dim strxydj As String
        strxydj = Select_info("信用等级")
        If strxydj = "" Then Exit Sub
        cmbxydj.Text = strxydj
    End Sub

End Class
