' A dialog that sets the payment-received status and invoice fields of one or more documents of
' one business type. The constructor checks that each document number exists and that the user
' holds the right permission for its reviewed state, and it stops at the first failure. It then
' fills the payment combo and the invoice-type list. Load copies the first document's stored
' values into the controls, so a batch starts from document 0's settings, and OK writes those same
' values to every document in order.
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx

Public Class frminput_dk_flag_and_FP
    ''' <summary>
    ''' djbh holds the document numbers the dialog acts on, and Ywlx is their business type, passed
    ''' with each number to every lookup and write.
    ''' </summary>
    Dim djbh() As String, Ywlx As String
    Dim Already_Sh_Flag As Boolean = False, DjZT As String = ""
    Public Sub New(ByVal _djbh() As String, ByVal _Ywlx As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()


        ' 在 InitializeComponent() 调用之后添加任何初始化。
        djbh = _djbh
        Ywlx = _Ywlx
        For i = 0 To djbh.GetUpperBound(0)
            If Ywdj_Check_Djbh_Exist(djbh(i), Ywlx) = False Then
                MessageBox.Show("单据:" & djbh(i) & " 不存在！")
                Me.Close()
                Exit Sub
            Else
                ' The permission checked depends on this document's reviewed state. Unreviewed
                ' documents need the pending-edit right, and reviewed ones need the
                ' payment-and-invoice right.
                Already_Sh_Flag = Ywdj_Read_State(djbh(i), Ywlx, "已审核")
                If Already_Sh_Flag = False Then
                    If OC_Check_Ygqx(Ywlx & "_待审核单_更改", True, "") = False Then
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    If OC_Check_Ygqx(Ywlx & "_正式单_更改到款状态和开票信息", True, "") = False Then
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
        Next i



        Me.cmbdk_flag.Items.Clear()
        Me.cmbdk_flag.Items.Add("已到款")
        Me.cmbdk_flag.Items.Add("未到款")
        ' This default stays only if Load cannot read the first document's values.
        Me.cmbdk_flag.Text = "未到款"
        Fill_fplx(Me.cmbfplx)
    End Sub

    Private Sub cmbdk_flag_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbdk_flag.SelectedValueChanged
        ' Any text other than "已到款" shows the not-received panel.
        If Me.cmbdk_flag.Text = "已到款" Then
            Me.panDK_no.Visible = False
            Me.panDK_yes.Visible = True
        Else
            Me.panDK_no.Visible = True
            Me.panDK_yes.Visible = False
        End If
    End Sub

    Private Sub dtpdk_yjrq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpdk_yjrq.ValueChanged
        ' While the form is hidden, date changes do not overwrite txtDK_yjrq.
        If Me.Visible = False Then
            Exit Sub
        End If
        Me.txtDK_yjrq.Text = Me.dtpdk_yjrq.Text
    End Sub

    Private Sub dtpskzq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpskzq.ValueChanged
        Me.txtskzq.Text = Me.dtpskzq.Text
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        ' On a modal form, setting DialogResult closes it without writing anything.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click

        For i = 0 To djbh.GetUpperBound(0)
            ' A False result exits without closing, so documents before index i keep the new
            ' values and later ones are left unchanged.
            If Ywdj_Set_DK_and_FP(djbh(i), Ywlx, IIf(Me.cmbdk_flag.Text = "已到款", True, False), Me.txtDK_yjrq.Text, Me.chkkdfh_flag.Checked, Me.txtskzq.Text, Me.chkkp_flag.Checked, Me.cmbfplx.Text) = False Then
                Exit Sub
            End If
        Next i

        MessageBox.Show("更改完成！")
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frminput_dk_flag_and_FP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsNothing(djbh) = True Then
            Exit Sub
        End If

        ' An empty array (upper bound -1) or a blank first number leaves the controls at their
        ' constructor defaults.
        If djbh.GetUpperBound(0) < 0 OrElse djbh(0) = "" Then
            Exit Sub
        End If

        Dim _dk_flag As Boolean = False, _dk_yjrq As String = "", _kdfh_flag As Boolean = False, _skzq As String = "", _kp_flag As Boolean = False, _fplx As String = ""
        If Ywdj_Read_DK_flag_and_FP(djbh(0), Ywlx, _dk_flag, _dk_yjrq, _kdfh_flag, _skzq, _kp_flag, _fplx) = True Then
            Me.cmbdk_flag.Text = IIf(_dk_flag = True, "已到款", "未到款")
            Me.txtDK_yjrq.Text = _dk_yjrq
            Me.txtskzq.Text = _skzq
            Me.chkkdfh_flag.Checked = _kdfh_flag
            Me.chkkp_flag.Checked = _kp_flag
            Me.cmbfplx.Text = _fplx
        End If
    End Sub
End Class
