' Declares the designer half of a Windows Forms form. It holds WithEvents fields for the form's
' panels, labels, text box, buttons, combo boxes, link label, menu items and one custom
' picture-list control, plus three private Boolean flags. Dispose releases the components
' container before passing control to the base form's disposal. Because the fields are WithEvents,
' Handles clauses can bind event handlers to them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_llckd
  Inherits System.Windows.Forms.Form

  'Form 重写 Dispose，以清理组件列表。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Try/Finally makes the base Form's Dispose run even if disposing the container throws, so the
    ' form's handle and child controls are still released.
    Try
      ' The container is disposed only on an explicit Dispose call (disposing is True) and only
      ' when it was created. When components is Nothing, this step is skipped.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      ' Base disposal runs last with the same flag, after the components this form owns have been
      ' released.
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Windows 窗体设计器所必需的
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Assigning a new control to a WithEvents field moves its Handles-bound handlers to the new
  ''' instance. This keeps event wiring intact if a control is replaced at runtime.
  ''' </summary>
  Friend WithEvents Panel4 As System.Windows.Forms.Panel
  Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Panel5 As System.Windows.Forms.Panel
  Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
  Friend WithEvents BtnLook_scrwd As System.Windows.Forms.Button
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents BtnHelp As System.Windows.Forms.Button
  Friend WithEvents panmenu As System.Windows.Forms.Panel
  Friend WithEvents BtnSelect_yggh_jsr As System.Windows.Forms.Button
  Friend WithEvents BtnSelect_yggh_llr As System.Windows.Forms.Button
  Friend WithEvents btnfind_dj As System.Windows.Forms.Button
  Friend WithEvents btnscrwd_in_zzqd As System.Windows.Forms.Button
  Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents 计算材料库存最多可组装的成品数量ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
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
  Friend WithEvents Pansend As System.Windows.Forms.Panel
  Friend WithEvents Pansendstate As System.Windows.Forms.Panel
  Friend WithEvents lbDj_Staterq As System.Windows.Forms.Label
  Friend WithEvents lbrecrq As System.Windows.Forms.Label
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents Label21 As System.Windows.Forms.Label
  Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
  Friend WithEvents cmbsendbz As System.Windows.Forms.ComboBox
  Friend WithEvents Label25 As System.Windows.Forms.Label
  Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
  Friend WithEvents Label22 As System.Windows.Forms.Label
  Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
  ''' <summary>
  ''' This is the only field typed by a lanrinia user control rather than a standard Windows Forms
  ''' control.
  ''' </summary>
  Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
  Friend WithEvents 查看产品图片ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents 统一数量ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

  '在外面记录待打印及审核标识
  ''' <summary>
  ''' These private flags are separate storage from the public Sou_Dj_Sh_Flag, Sou_Dj_ZF_Flag and
  ''' Sou_Dj_TH_Flag. Setting one set does not change the other.
  ''' </summary>
  Private _TH_Flag As Boolean
  ''' <summary>
  ''' Like _TH_Flag, these start as False until code assigns them.
  ''' </summary>
  Private _Sh_Flag As Boolean
  Private _ZF_Flag As Boolean

End Class
