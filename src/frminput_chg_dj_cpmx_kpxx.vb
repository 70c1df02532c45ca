' Dialog for changing the invoice details (invoice code, type and date) stored against one or more
' product lines of a business document. The constructor checks that the document exists, picks the
' permission key by audit state, fills the invoice-type list and, for a single line, preloads the
' stored values. The OK handler writes the edited values to every line in cpbh/id in one call.
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx

Public Class frminput_chg_dj_cpmx_kpxx
    Dim djbh As String
    Dim Ywlx As String
    Dim cpbh() As String
    Dim id() As Long
    Dim Already_Sh_Flag As Boolean = False

    Dim skdh As String = ""
    Dim fp_code As String = ""
    Dim fp_lx As String = ""
    Dim fp_rq As String = ""

    Sub New(ByVal _djbh As String, ByVal _cpbh() As String, ByVal _id() As Long, ByVal _Ywlx As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        djbh = _djbh
        cpbh = _cpbh
        id = _id
        Ywlx = _Ywlx

        ''检查单据
        If Ywdj_Check_Djbh_Exist(djbh, Ywlx) = False Then
            MessageBox.Show("单据:" & djbh & " 不存在！")
            Me.Close()
            Exit Sub
        End If
        ' The audit state decides which permission is required, e.g. Ywlx & "_正式单_修改备注" once
        ' audited.
        Already_Sh_Flag = Ywdj_Read_State(djbh, Ywlx, "已审核")

        If Already_Sh_Flag = False Then
            If OC_Check_Ygqx(Ywlx & "_待审核单_更改", True, "") = False Then
                Me.Close()
                Exit Sub
            End If
        Else
            '''check 权限
            If OC_Check_Ygqx(Ywlx & "_正式单_修改备注", True, "") = False Then
                Me.Close()
                Exit Sub
            End If
        End If

        Fill_fplx(cmbfp_lx)

        ' An upper bound of 0 means exactly one line, so fields are prefilled; with three lines
        ' the bound is 2 and fields start blank.
        If cpbh.GetUpperBound(0) = 0 Then
            Ywdj_Read_Dj_cp_kpxx(djbh, id(0), Ywlx, skdh, fp_code, fp_lx, fp_rq)
            txtskdh.Text = skdh
            txtfp_rq.Text = fp_rq
            txtfp_code.Text = fp_code
            cmbfp_lx.Text = fp_lx


        End If

    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click

        ' On failure the dialog stays open with the edits intact.
        If Ywdj_Set_Dj_cp_kpxx(djbh, cpbh, id, Ywlx, txtfp_code.Text, cmbfp_lx.Text, txtfp_rq.Text) = True Then
            MessageBox.Show("更改完成！")
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub


    Private Sub dtpfp_rq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpfp_rq.ValueChanged
        ' Changes fired before the form is shown are ignored, so the loaded date is not
        ' overwritten.
        If Visible = False Then
            Exit Sub

        End If

        txtfp_rq.Text = dtpfp_rq.Text
    End Sub


End Class
