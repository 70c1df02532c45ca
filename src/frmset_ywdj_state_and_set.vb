''' <summary>
''' Each combo is paired with the LOA_Str_state_ setting of the same suffix. load_data reads every
''' pair and Save writes every pair back, so a new setting needs all three places.
''' </summary>
Public Class frmset_ywdj_state_and_set

    ''' <summary>
    ''' Runs load_data when the form loads, which is the only call to it in this class, so the
    ''' combos show the settings as they stood at that moment and are not refreshed while the form
    ''' stays open.
    ''' </summary>
    Private Sub frmset_ywdj_state_and_set_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        load_data()
    End Sub

    ''' <summary>
    ''' Each pair follows the same two steps: Fill_DjState fills the combo's list, then the combo's
    ''' Text is set from its stored setting. Keep that order when adding a pair, so the stored value
    ''' can match an item that is already in the list.
    ''' </summary>
    Private Sub load_data()

        ' The three combos prefixed cgdd.
        Fill_DjState(cmb_state_cgdd_set_newadd, False)
        cmb_state_cgdd_set_newadd.Text = LOA_Str_state_cgdd_set_newadd
        Fill_DjState(cmb_state_cgdd_set_cgrkd_bfrk, False)
        cmb_state_cgdd_set_cgrkd_bfrk.Text = LOA_Str_state_cgdd_set_cgrkd_bfrk
        Fill_DjState(cmb_state_cgdd_set_cgrkd_qbrk, False)
        cmb_state_cgdd_set_cgrkd_qbrk.Text = LOA_Str_state_cgdd_set_cgrkd_qbrk

        ' The eight combos prefixed scrwd. Together with the other two groups this makes the 17
        ' pairs that Save writes back.
        Fill_DjState(cmb_state_scrwd_set_newadd, False)
        cmb_state_scrwd_set_newadd.Text = LOA_Str_state_scrwd_set_newadd
        Fill_DjState(cmb_state_scrwd_set_cgdd_sh, False)
        cmb_state_scrwd_set_cgdd_sh.Text = LOA_Str_state_scrwd_set_cgdd_sh
        Fill_DjState(cmb_state_scrwd_set_cgdd_qbrk, False)
        cmb_state_scrwd_set_cgdd_qbrk.Text = LOA_Str_state_scrwd_set_cgdd_qbrk
        Fill_DjState(cmb_state_scrwd_set_zcd_dsh, False)
        cmb_state_scrwd_set_zcd_dsh.Text = LOA_Str_state_scrwd_set_zcd_dsh
        Fill_DjState(cmb_state_scrwd_set_zcd_sh, False)
        cmb_state_scrwd_set_zcd_sh.Text = LOA_Str_state_scrwd_set_zcd_sh
        Fill_DjState(cmb_state_scrwd_set_llckd_sh, False)
        cmb_state_scrwd_set_llckd_sh.Text = LOA_Str_state_scrwd_set_llckd_sh
        Fill_DjState(cmb_state_scrwd_set_scrkd_bfrk, False)
        cmb_state_scrwd_set_scrkd_bfrk.Text = LOA_Str_state_scrwd_set_scrkd_bfrk
        Fill_DjState(cmb_state_scrwd_set_scrkd_qbrk, False)
        cmb_state_scrwd_set_scrkd_qbrk.Text = LOA_Str_state_scrwd_set_scrkd_qbrk

        ' The six combos prefixed xsdd. Their order here matches the order in Save, which makes a
        ' missing pair easy to spot.
        Fill_DjState(cmb_state_xsdd_set_newadd, False)
        cmb_state_xsdd_set_newadd.Text = LOA_Str_state_xsdd_set_newadd
        Fill_DjState(cmb_state_xsdd_set_scrwd_sh, False)
        cmb_state_xsdd_set_scrwd_sh.Text = LOA_Str_state_xsdd_set_scrwd_sh
        Fill_DjState(cmb_state_xsdd_set_scrwd_bfrk, False)
        cmb_state_xsdd_set_scrwd_bfrk.Text = LOA_Str_state_xsdd_set_scrwd_bfrk
        Fill_DjState(cmb_state_xsdd_set_scrwd_qbrk, False)
        cmb_state_xsdd_set_scrwd_qbrk.Text = LOA_Str_state_xsdd_set_scrwd_qbrk
        Fill_DjState(cmb_state_xsdd_set_xsckd_bfck, False)
        cmb_state_xsdd_set_xsckd_bfck.Text = LOA_Str_state_xsdd_set_xsckd_bfck
        Fill_DjState(cmb_state_xsdd_set_xsckd_qbck, False)
        cmb_state_xsdd_set_xsckd_qbck.Text = LOA_Str_state_xsdd_set_xsckd_qbck

    End Sub

    ''' <summary>
    ''' The success message appears only when Save returns True. On failure Save has already shown
    ''' its own error message, so nothing more is shown here.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        If Save() Then
            MessageBox.Show("保存完成！")
        End If
    End Sub
    ''' <summary>
    ''' Returns True only if all 17 assignments and Write_sysinfo finish without throwing. Any
    ''' exception is caught here and turned into a False result, so the caller never sees it.
    ''' </summary>
    Private Function Save() As Boolean
        Try
            ' The wait cursor is restored on each exit path, once before Return True and once in
            ' the Catch block. There is no Finally block, so a new early return would have to
            ' restore the cursor itself.
            Me.Cursor = Cursors.WaitCursor

            ' Text is copied as it stands. The combos keep the default editable style, so a blank
            ' entry or a typed value that is not in the list is stored too.
            LOA_Str_state_cgdd_set_newadd = cmb_state_cgdd_set_newadd.Text
            LOA_Str_state_cgdd_set_cgrkd_bfrk = cmb_state_cgdd_set_cgrkd_bfrk.Text
            LOA_Str_state_cgdd_set_cgrkd_qbrk = cmb_state_cgdd_set_cgrkd_qbrk.Text

            LOA_Str_state_scrwd_set_newadd = cmb_state_scrwd_set_newadd.Text
            LOA_Str_state_scrwd_set_cgdd_sh = cmb_state_scrwd_set_cgdd_sh.Text
            LOA_Str_state_scrwd_set_cgdd_qbrk = cmb_state_scrwd_set_cgdd_qbrk.Text
            LOA_Str_state_scrwd_set_zcd_dsh = cmb_state_scrwd_set_zcd_dsh.Text
            LOA_Str_state_scrwd_set_zcd_sh = cmb_state_scrwd_set_zcd_sh.Text
            LOA_Str_state_scrwd_set_llckd_sh = cmb_state_scrwd_set_llckd_sh.Text
            LOA_Str_state_scrwd_set_scrkd_bfrk = cmb_state_scrwd_set_scrkd_bfrk.Text
            LOA_Str_state_scrwd_set_scrkd_qbrk = cmb_state_scrwd_set_scrkd_qbrk.Text

            LOA_Str_state_xsdd_set_newadd = cmb_state_xsdd_set_newadd.Text
            LOA_Str_state_xsdd_set_scrwd_sh = cmb_state_xsdd_set_scrwd_sh.Text
            LOA_Str_state_xsdd_set_scrwd_bfrk = cmb_state_xsdd_set_scrwd_bfrk.Text
            LOA_Str_state_xsdd_set_scrwd_qbrk = cmb_state_xsdd_set_scrwd_qbrk.Text
            LOA_Str_state_xsdd_set_xsckd_bfck = cmb_state_xsdd_set_xsckd_bfck.Text
            LOA_Str_state_xsdd_set_xsckd_qbck = cmb_state_xsdd_set_xsckd_qbck.Text

            ' All 17 settings are assigned before this single write. If it throws, they still hold
            ' the new values even though Save returns False.
            Write_sysinfo()

            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Shows the exception's own message after the fixed prefix, so the user sees why the
            ' write failed.
            MessageBox.Show("保存失败：" & ex.Message)
            Return False
        End Try
    End Function
End Class
