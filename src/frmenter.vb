Imports lanrinia.MyYgxx

''' <summary>
''' 进入系统 / 权限确认: an operator picks a 工号 and enters the password. With "进入系统" the operator
''' becomes the current one; with a right's name (系统设置, 表格设置 ...) the dialog closes with OK only
''' when the operator holds that right.
''' </summary>
Public Class frmenter
    Private Enter_Type As String

    Public Sub New(ByVal _Enter_Type As String)
        InitializeComponent()
        Enter_Type = _Enter_Type
        Me.Text = _Enter_Type
        LBmain.Text = _Enter_Type
    End Sub

    Private Sub frmenter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cmbgh.Fill_Val(Mdl_相关函数_员工.Get_ygxx_To_structYg(), True)
        If OC_Curr_Gh <> "" Then Cmbgh.SetGh(OC_Curr_Gh)
        If Cmbgh.Text <> "" Then Me.ActiveControl = TxtPass
    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        Dim gh As String = Cmbgh.GetGh
        If Not Mdl_相关函数_员工.OC_Check_Yg_Pass(gh, TxtPass.Text) Then
            MessageBox.Show("工号或密码不正确，请重新输入！", "提示")
            TxtPass.Text = ""
            TxtPass.Focus()
            Exit Sub
        End If
        If Enter_Type = "进入系统" Then
            Mdl_相关函数_员工.OC_Set_Curr_Gh(gh)
        ElseIf Not OC_Check_Ygqx(Enter_Type, True, gh) Then
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
