' Declares the controls of a Windows Forms form as WithEvents fields, and releases the form's
' component container when the form is disposed. The fields hold no control when declared. Because
' they are WithEvents, any Handles clauses on them follow whichever control is assigned later. The
' two Boolean flags at the end are per-instance state that all code in this partial class can read
' and set.
Imports System.Drawing.Drawing2D
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_wjgys
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws, so
        ' the form's own resources are still released.
        Try
            ' Contained components are disposed only on an explicit Dispose call (disposing True),
            ' not from finalization, and only if a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches handlers from the old control and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents Pansend As System.Windows.Forms.Panel
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Uc_Gys1 As Global.lanrinia.Uc_Gys
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents lbzfrq As System.Windows.Forms.Label
    Friend WithEvents lbhjbhgsl As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbDj_State As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbhjhgsl As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents lbshr As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Pansh As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lbshrq As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panzf As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbzfr As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LBZF_state As System.Windows.Forms.Label
    Friend WithEvents TxtDjbh As System.Windows.Forms.TextBox
    Friend WithEvents LbSh_State As System.Windows.Forms.Label
    Friend WithEvents CmbJsr As Global.lanrinia.comboboxYG
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    Friend WithEvents DTPyxrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LBhjsl As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UC_ywdj_pic_list1 As Global.lanrinia.UC_ywdj_pic_list
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Both flags start as False, the Boolean default. Declared with Dim at class level, they are
    ''' Private to this class.
    ''' </summary>
    Dim _Sh_Flag, _ZF_Flag As Boolean
End Class
