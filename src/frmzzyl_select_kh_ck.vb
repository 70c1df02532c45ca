' A modal dialog that collects a customer and a warehouse and returns OK only after both pass
' validation. In assembly mode the customer panel is hidden, so only the warehouse is checked. A
' context-menu toggle flips a shared flag and stores it in the system table. Load reads that flag
' back so the menu check mark matches it.
Imports lanrinia.MyProg

Public Class frmzzyl_select_kh_ck


    Dim ywlx As String = ""
    ''' <summary>
    ''' When the mode is "组装", the customer panel and its label are hidden. Any other mode, "销售"
    ''' included, keeps the full layout.
    ''' </summary>
    Public Sub New(ByVal _ywlx As String)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ywlx = _ywlx
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Uc_kh1.Fill_Val()
        Uc_kh1.cmbkh.Text = ""
        Mdl_填充.Fill_Ck(cmbck, "销售出库单", False, True)
        optsave_noproc.Checked = True
        Select Case ywlx
            Case "组装"
                Pankh.Visible = False
                lbxs.Visible = False
            Case "销售"

        End Select
    End Sub
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        ' Customer checks run only while the panel is visible, so assembly mode skips straight to
        ' the warehouse checks.
        If Pankh.Visible = True Then
            If Uc_kh1.Check_kh_Exist() = False Then
                MessageBox.Show("客户编号不存在，请重新选择！")
                Return
            Else
                Dim obj_kh As New Class_Kh
                If obj_kh.Check_Stop_Khbh_FLag(Uc_kh1.GetBh()) = True Then
                    MessageBox.Show("客户已被停用,不可以操作!")
                    Uc_kh1.cmbkh.Focus()
                    Exit Sub
                End If
            End If
        End If
        If cmbck.Text = "" Then
            MessageBox.Show("仓库不能为空！")
            Return
        End If
        ' The typed text must also match an entry of the combo list, not just be non-empty.
        If MyProg.Mdl_公共子程序.Check_CMB_samp_strval(cmbck, cmbck.Text) = False Then
            MessageBox.Show("仓库不存在!")
            Return
        End If
        ' Every failed check returns before this line, which leaves the dialog open for
        ' correction.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

   
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

 
    
    Private Sub btnset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnset.Click
        Me.ContextMenuStrip1.Show(MousePosition)
    End Sub

    Private Sub toolno_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolno_edit.Click
        Dim p As New frmenter("系统设置")
        ' The flag changes only when the confirmation dialog returns OK.
        If p.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' A value equal to False (zero) is switched to 1 and the menu is checked; any other value
        ' goes back to 0.
        If LOA_int_zzyl_zz_or_zzxs_not_edit = False Then
            LOA_int_zzyl_zz_or_zzxs_not_edit = 1
            toolno_edit.Checked = True
        Else
            LOA_int_zzyl_zz_or_zzxs_not_edit = 0
            toolno_edit.Checked = False
        End If
        Mdl_读系统表.write_sysinfo_simp_para("LOA_int_zzyl_zz_or_zzxs_not_edit", LOA_int_zzyl_zz_or_zzxs_not_edit.ToString)
        If LOA_int_zzyl_zz_or_zzxs_not_edit = 1 Then
            MessageBox.Show("您已启用：禁止修改自动填写生成的单据" & vbCrLf & vbCrLf & "生成的单据只可以保存不可以编辑")
        Else
            MessageBox.Show("您已撤消：禁止修改自动填写生成的单据" & vbCrLf & vbCrLf & "生成的单据可以编辑，可以保存")
        End If
    End Sub

    Private Sub frmzzyl_select_kh_ck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim read As String = Mdl_读系统表.Read_sysinfo_simp_para("LOA_int_zzyl_zz_or_zzxs_not_edit")
        ' A missing or non-numeric stored value leaves the current in-memory flag unchanged.
        If IsNumeric(read) Then
            LOA_int_zzyl_zz_or_zzxs_not_edit = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_IntegetVal(read)
        End If
        If LOA_int_zzyl_zz_or_zzxs_not_edit = False Then
            toolno_edit.Checked = False
        Else
            toolno_edit.Checked = True
        End If
       
    End Sub
End Class
