''' <summary>Changes the state (单据状态) of one or more documents of one type.</summary>
Public Class frminput_chg_DjState
    Dim Djbh() As String
    Dim Ywlx As String

    Public Sub New(ByVal _Djbh() As String, ByVal _Ywlx As String)
        InitializeComponent()
        Djbh = _Djbh
        Ywlx = _Ywlx
        ' As in frminput_WL: each document must exist, and the user needs the change right of its
        ' state; the window closes itself at the first failure.
        For i As Integer = 0 To Djbh.GetUpperBound(0)
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Check_Djbh_Exist(Djbh(i), Ywlx) = False Then
                MessageBox.Show("单据:" & Djbh(i) & " 不存在！")
                Me.Close()
                Exit Sub
            End If
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh(i), Ywlx, "已审核") = False Then
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_待审核单_更改", True, "") = False Then
                    Me.Close()
                    Exit Sub
                End If
            ElseIf MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_正式单_修改单据状态", True, "") = False Then
                Me.Close()
                Exit Sub
            End If
        Next
        Fill_DjState(cmbdjzt)
        lbdjbh.Text = Ywlx & ": " & String.Join(",", Djbh)
        If Djbh.Length = 1 Then cmbdjzt.Text = Ywdj_Read_Djzt(Djbh(0), Ywlx)
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If cmbdjzt.Text = "" Then Exit Sub
        For Each Bh As String In Djbh
            If Ywdj_Set_DjZT(Bh, Ywlx, cmbdjzt.Text, "", "") = False Then Exit Sub
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
