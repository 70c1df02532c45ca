<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_cgdd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws, so window handles and child controls are always released.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects must
            ' not be touched and only the base cleanup runs. components stays Nothing when the
            ' designer adds no non-visual components.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container in turn disposes each component registered with it, so
                ' the individual non-visual components need no cleanup of their own here.
                components.Dispose()
            End If
        Finally
            ' The disposing flag is passed on unchanged so that the base Form makes the same
            ' choice between managed cleanup and finalizer-only cleanup as this override.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on these Friend fields lets Handles clauses elsewhere in the partial class bind
    ''' event handlers to each control. Assigning a new object to one of these fields moves its
    ''' handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Uc_Gys1 As Uc_Gys
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents lbalready_cgrk As System.Windows.Forms.Label
    Friend WithEvents lbalready_ys As System.Windows.Forms.Label
    Friend WithEvents lbalready_dh As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its name, this field is typed as a ToolStripSeparator, so it draws a divider line in
    ''' a menu and carries no command of its own.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 计算材料库存最多可组装的成品数量ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btncreat_dj As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' A ContextMenuStrip appears only when code calls Show on it or when it is assigned to a
    ''' control's ContextMenuStrip property, and this declaration does neither.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_creat_dj As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 导出生成采购验收单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出生成采购到货单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出生成采购入库单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnLook_scrwd As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Pansend As System.Windows.Forms.Panel
    Friend WithEvents Pansendstate As System.Windows.Forms.Panel
    Friend WithEvents lbDj_Staterq As System.Windows.Forms.Label
    Friend WithEvents lbrecrq As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    ''' <summary>
    ''' With the default DropDown style a user can type text that matches no list item, so Text and
    ''' SelectedItem can disagree. Code reading this box should decide which of the two it trusts.
    ''' </summary>
    Friend WithEvents cmbsendbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Pansh As System.Windows.Forms.Panel
    Friend WithEvents lbshr As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lbshrq As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panzf As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents lbzfrq As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbzfr As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnchg As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_chg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is a LinkLabel rather than a plain Label, so it raises LinkClicked when its link text
    ''' is clicked, and reacting to a click does not need an ordinary Click handler.
    ''' </summary>
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents UC_ywdj_pic_list1 As UC_ywdj_pic_list
    Friend WithEvents lbhjsqje As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnscrwd_in_zzqd As System.Windows.Forms.Button
    ''' <summary>
    ''' SelectedIndex is -1 while nothing is chosen, for example right after the items are loaded.
    ''' Any code that indexes by it must handle that no-selection case first.
    ''' </summary>
    Friend WithEvents cmbcg_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label


    ''' <summary>
    ''' These private flags default to False when the form is constructed, independent of any values
    ''' placed in the public Sou_ fields.
    ''' </summary>
    Private _Sh_Flag As Boolean
    ''' <summary>
    ''' As a field rather than a local, this flag keeps its value between calls for the lifetime of
    ''' the form instance, so each open copy of the form holds its own setting.
    ''' </summary>
    Private _ZF_Flag As Boolean

End Class
