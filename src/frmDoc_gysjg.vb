' A modal dialog for entering one supplier row: a supplier chosen through Uc_Gys1, a unit price, a
' suili value and a remark. A caller fills it with Write_val and sets Set_Cur_Dgv_row, which picks
' the save button's caption. The dialog closes with OK only after a supplier check passes, and
' with Cancel on close.
Imports lanrinia.MyProg.Mdl_公共子程序
Public Class frmDoc_gysjg
    Private Item_Type As String = "供应商类别"
    Private Cur_Dgv_Row As Integer
    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        '往下拉列表里增加固定不变的项
        Call Fill_Ywdjbz(CmbBz)

        '初始化所有文本框的值
        Txtdj.Text = 0.ToString(LOA_Str_dj_xsd)

        '设置dgv的默认选择行
        Me.Set_Cur_Dgv_row = -1

        Me.Uc_Gys1.Fill_Val()

        ' Clearing cmbgys after Fill_Val makes the dialog open with no supplier shown until
        ' Write_val sets one.
        Me.Uc_Gys1.cmbgys.Text = ""
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Call Proc_Disa_Look_DjJe_TextBox(New TextBox() {Txtdj})
    End Sub

    Public Property Set_Cur_Dgv_row As Integer
        Get
            Return Cur_Dgv_Row
        End Get
        Set(ByVal value As Integer)
            Cur_Dgv_Row = value
            ' -1 marks a new row, so the button reads 增加; any other index reads 保存.
            If value = -1 Then
                Btnsave.Text = "&Y 增加"
            Else
                Btnsave.Text = "&Y 保存"
            End If
        End Set
    End Property

    Public Sub Write_val(ByVal bh As String, ByVal mc As String, ByVal dj As Decimal, suili As Decimal, ByVal Bz As String)

        '供应商
        Uc_Gys1.SetBh(bh)

        '单价
        Txtdj.Text = dj.ToString(LOA_Str_dj_xsd)
        txtsuili.Text = suili.ToString(OC_format_Num)
        '备注

        Me.CmbBz.Text = Bz
    End Sub

    Private Sub Txtdj_Validated(sender As Object, e As System.EventArgs) Handles Txtdj.Validated
        ' When the check fails, focus goes back to the box, keeping the user on it.
        If Check_TextBox_To_DjJe(sender) = False Then
            DirectCast(sender, TextBox).Focus()
        End If
    End Sub

    Private Sub txtsuili_Validated(sender As Object, e As EventArgs) Handles txtsuili.Validated
        If Check_TextBox_To_DjJe(sender) = False Then
            DirectCast(sender, TextBox).Focus()
        End If
    End Sub

    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Btnsave_Click(sender As System.Object, e As System.EventArgs) Handles Btnsave.Click
        '检查供应商是否选择 
        If Me.Uc_Gys1.Check_gys_Exist = False Then
            MsgBox("请选择一个供应商！")
            Uc_Gys1.cmbgys.Focus()
            ' Returning before DialogResult is set keeps the dialog open.
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


    Private Sub focusmove_Keydown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Txtdj.KeyDown, CmbBz.KeyDown, txtsuili.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter acts like Tab, moving forward through tab-stop controls and wrapping after the
            ' last.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

End Class
