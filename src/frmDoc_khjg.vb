' A dialog for entering or editing one customer row with a price, a rate and a remark. The caller
' fills it through Write_val and reads the controls back after it closes. Set_Cur_Dgv_row holds
' the edited row index, where -1 means a new row, and it switches the save button between its add
' and save captions. Save closes with OK only once Uc_kh1 holds an existing customer, while close
' returns Cancel.
Imports lanrinia.MyProg.Mdl_全局变量
Imports lanrinia.MyProg.Mdl_公共子程序
Public Class frmDoc_khjg
    Dim Item_Type As String = "客户类别"
    Private Cur_Dgv_Row As Integer

    Public Sub New()
        InitializeComponent()
        Mdl_填充.Fill_Ywdjbz(Me.CmbBz)
        Me.Txtdj.Text = "0"
        ' Going through the property rather than the field also gives the button its add caption.
        Me.Set_Cur_Dgv_row = -1
        Me.Uc_kh1.Fill_Val()
        Me.Uc_kh1.cmbkh.Text = ""
        Proc_Disa_Look_DjJe_TextBox(New TextBox() {Me.Txtdj})
    End Sub
    Public Property Set_Cur_Dgv_row() As Integer
        Get
            Return Me.Cur_Dgv_Row
        End Get
        Set(ByVal value As Integer)
            Me.Cur_Dgv_Row = value
            ' Any value other than -1 is treated as the index of an existing row being edited.
            If value = -1 Then
                Me.BtnSave.Text = "&Y 增加"
            Else
                Me.BtnSave.Text = "&Y 保存"
            End If
        End Set
    End Property

    Public Sub Write_val(ByVal bh As String, ByVal mc As String, ByVal dj As Decimal, ByVal suili As Decimal, ByVal Bz As String)
        Me.Uc_kh1.SetBh(bh)
        Me.Txtdj.Text = dj.ToString(LOA_Str_dj_xsd)
        Me.txtsuili.Text = suili.ToString(OC_format_Num)
        Me.CmbBz.Text = Bz
    End Sub

    Private Sub Txtdj_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtdj.Validated
        ' Refocusing keeps the user in the box until Check_TextBox_To_DjJe accepts its text.
        If Check_TextBox_To_DjJe(sender) = False Then
            CType(sender, TextBox).Focus()
        End If
    End Sub

    Private Sub Txtsuili_Validated(sender As Object, e As System.EventArgs) Handles txtsuili.Validated
        If Check_TextBox_To_DjJe(sender) = False Then
            CType(sender, TextBox).Focus()
        End If
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click

        ' Exiting here leaves DialogResult unset, so the dialog stays open and no OK is returned
        ' without a customer.
        If Me.Uc_kh1.Check_kh_Exist = False Then
            MsgBox("请选择一个客户！")
            Me.Uc_kh1.Focus()
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    Private Sub focusmove_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbBz.KeyDown, Txtdj.KeyDown, txtsuili.KeyDown
        ' Enter moves forward to the next tab-stop control, wrapping round after the last one.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
End Class
