Option Strict On
Option Explicit On

Imports lanrinia.MyYgxx

Public Class frmsoftid
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        txtsoftid.Text = ""
        ' If OC_Check_Ygqx fails for 系统设置, the form closes inside its constructor, and Return
        ' skips any later setup.
        If Not OC_Check_Ygqx("系统设置", True, "") Then
            Me.Close()
            Return
        End If

        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    ''' <summary>
    ''' Resets every field so values from an earlier check never remain after a failed one; all
    ''' three features fall back to 不可用.
    ''' </summary>
    Private Sub clear_val()
        lberrmsg.Text = ""
        txtsoft_name.Text = ""
        txtwsc_use.Text = "不可用"
        txtwsc_yxq.Text = ""
        txtsjxcx_use.Text = "不可用"
        txtsjxcx_yxq.Text = ""
        txtsplib_use.Text = "不可用"
        txtsplib_yxq.Text = ""
    End Sub
    Private Sub frmsoftid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtsoftid.Text = Class_ocean.SOFTID
        check(False)
    End Sub
    ''' <summary>
    ''' Returns True only when softid_usercheck accepts the text. A failure always goes to lberrmsg
    ''' and is shown in a popup only when disp_prompt_flag is set.
    ''' </summary>
    Private Function check(ByVal disp_prompt_flag As Boolean) As Boolean
        clear_val()

        Dim errmsg As String = ""

        If Class_ocean.softid_usercheck(txtsoftid.Text, "softid", Class_ocean.const_SOFT_NAME, errmsg) Then
            txtsoft_name.Text = Class_ocean.retval_soft_name
            ' A non-zero flag marks the feature 可用 and shows its start - end range; zero keeps the
            ' defaults from clear_val.
            If Class_ocean.retval_wsc_use_flag <> 0 Then
                txtwsc_use.Text = "可用"
                txtwsc_yxq.Text = Class_ocean.retval_wsc_time_start.ToString(OC_format_DateTime) & " - " & Class_ocean.retval_wsc_time_end.ToString(OC_format_DateTime)
            End If
            If Class_ocean.retval_sjxcx_use_flag <> 0 Then
                txtsjxcx_use.Text = "可用"
                txtsjxcx_yxq.Text = Class_ocean.retval_sjxcx_time_start.ToString(OC_format_DateTime) & " - " & Class_ocean.retval_sjxcx_time_end.ToString(OC_format_DateTime)
            End If
            If Class_ocean.retval_splib_use_flag <> 0 Then
                txtsplib_use.Text = "可用"
                txtsplib_yxq.Text = Class_ocean.retval_splib_time_start.ToString(OC_format_DateTime) & " - " & Class_ocean.retval_splib_time_end.ToString(OC_format_DateTime)
            End If
            Return True
        Else
            lberrmsg.Text = errmsg
            If disp_prompt_flag Then
                MessageBox.Show("检查失败:" & vbNewLine & errmsg)
            End If
            Return False
        End If
    End Function
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        If check(True) Then
            Class_ocean.SOFTID = txtsoftid.Text
        Else
            ' A failed check stores an empty ID instead of the rejected one; the write and the OK
            ' result happen either way.
            Class_ocean.SOFTID = ""
        End If
        write_sysinfo_simp_para("softid", Class_ocean.SOFTID)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btncheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncheck.Click
        check(True)
    End Sub
End Class
