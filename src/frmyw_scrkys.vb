' Declares the designer-managed part of a Windows Forms form: the controls it holds, the container
' for its non-visual components, and disposal that releases that container before the base form.
' Each control is a WithEvents field, so event handlers can attach to it through Handles clauses.
' Two private Boolean flags sit beside the controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_scrkys
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), not from
            ' the finalizer, and only if the container was ever created; otherwise it stays
            ' Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last so the form's own handle and resources are released after the child
            ' components it owns.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend access lets other code in the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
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
    Friend WithEvents CmbJsr As comboboxYG
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LBhjsl As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UC_ywdj_pic_list1 As UC_ywdj_pic_list
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Class-level Dim makes these private fields, and both start as False until assigned.
    ''' </summary>
    Dim _Sh_Flag As Boolean
    Dim _ZF_Flag As Boolean
End Class
