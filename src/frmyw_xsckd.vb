' Designer-generated half of a Windows Forms form. It declares the form's controls as Friend
' WithEvents fields, three private Boolean flags, and a Dispose override. The override releases
' the designer's component container before the base form is torn down.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only an explicit dispose (disposing True) frees the container; during finalization
            ' the managed components are left alone. The Nothing check covers a form with no
            ' designer components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base form is disposed even if freeing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class bind to these controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents chkkp_flag As System.Windows.Forms.CheckBox
    Friend WithEvents 更改产品的开票信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnoutpic As System.Windows.Forms.Button
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 统一税率ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbxs_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents 统一数量ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbhjmll As System.Windows.Forms.Label
    Friend WithEvents lbhjxsml As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Pancbinfo As System.Windows.Forms.Panel

    ''' <summary>
    ''' These flags start as False and stay so until the class assigns them.
    ''' </summary>
    Private _TH_Flag As Boolean
    Private _Sh_Flag As Boolean
    Private _ZF_Flag As Boolean
End Class
