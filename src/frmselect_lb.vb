''' <summary>
''' Picks one category for 产品, 客户 or 供应商, or one production step (生产工序), into cmblb;
''' BtnLb_GEt opens the category tree to pick from.
''' </summary>
Public Class frmselect_lb
    Dim Lb_Type As String = ""

    ''' <summary>False when the kind is not known or the user may use none of its categories.</summary>
    Public Function Set_Window_Work_State(ByVal Work_State As String) As Boolean
        Select Case Work_State
            Case "产品"
                Lb_Type = "产品类别" : Fill_Splb(cmblb)
            Case "客户"
                Lb_Type = "客户类别" : Fill_Khlb(cmblb)
            Case "供应商"
                Lb_Type = "供应商类别" : Fill_Gyslb(cmblb)
            Case "生产工序"
                Lb_Type = "" : Fill_scgx(cmblb)
                lbmc.Text = "生产工序:"
                BtnLb_GEt.Visible = False
            Case Else
                Return False
        End Select
        If Lb_Type <> "" Then lbmc.Text = Lb_Type & ":"
        Me.Text = "选择" & lbmc.Text.TrimEnd(":"c)
        Return cmblb.Items.Count > 0
    End Function

    Private Sub BtnLb_GEt_Click(sender As Object, e As EventArgs) Handles BtnLb_GEt.Click
        Dim F As New frmlb(True)
        F.Set_Item_Type = Lb_Type
        F.Allow_Edit = False
        If F.ShowDialog() = DialogResult.OK AndAlso cmblb.Items.Contains(F.Get_SelectNode_Text) Then cmblb.Text = F.Get_SelectNode_Text
        F.Dispose()
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If cmblb.Text = "" Then Exit Sub
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
