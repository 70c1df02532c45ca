''' <summary>
''' 微信小程序说明: how documents come in from the firm's mini-program: its merchant number and the
''' service address that the settings name.
''' </summary>
Public Class frmxcx_qrcode
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim lb As New Label
        lb.Dock = DockStyle.Fill
        lb.Padding = New Padding(16)
        lb.Text = "商家微信小程序" & vbCrLf & vbCrLf &
            "商家编号：" & IIf(Class_ocean.SOFTID = "", "(未设置)", Class_ocean.SOFTID) & vbCrLf &
            "服务地址：" & ASHX.mdl_ashx.LOA_Str_userlist & vbCrLf & vbCrLf &
            "客户在小程序中提交的单据，在「微信小程序传入的单据」中导入为采购、销售或生产单据。"
        Me.Controls.Add(lb)
        Me.Text = "微信小程序说明"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(460, 260)
    End Sub
End Class
