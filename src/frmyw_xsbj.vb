Imports lanrinia.财务.financeMethod
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_xsbj
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these fields WithEvents means any handler that names one in a Handles clause is
    ''' attached when a control is assigned to the field. Reassigning the field detaches those
    ''' handlers from the old control and attaches them to the new one. Friend access lets other
    ''' code in the same assembly read or replace these controls directly.
    ''' </summary>
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents 清空表格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents lbhjzl As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    ''' <summary>
    ''' Uc_kh1 is a project user control, not a framework control, so whatever events it exposes can
    ''' be handled through Handles just like the standard controls here.
    ''' </summary>
    Friend WithEvents Uc_kh1 As lanrinia.Uc_kh
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents btnoutpic As System.Windows.Forms.Button
    ''' <summary>
    ''' A Panel works as a container, so hiding, disabling or moving one of these panels does the
    ''' same to every control placed inside it.
    ''' </summary>
    Friend WithEvents Pansend As System.Windows.Forms.Panel
    Friend WithEvents Pansendstate As System.Windows.Forms.Panel
    Friend WithEvents lbDj_Staterq As System.Windows.Forms.Label
    Friend WithEvents lbrecrq As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    Friend WithEvents cmbsendbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Pansh As System.Windows.Forms.Panel
    Friend WithEvents lbshr As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lbshrq As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panzf As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lbzfrq As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lbzfr As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnchg As System.Windows.Forms.Button
    ''' <summary>
    ''' The context menu strips and their items are separate fields, so each item's Click can be
    ''' handled on its own while the strip itself is only shown or hidden.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_chg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link area is clicked, in addition to the ordinary
    ''' Click event of a label.
    ''' </summary>
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents lbhjsqje As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btncreat_dj As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_creat_dj As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 导出生成销售合同ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_richtextbox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents richtextbox_复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents richtextbox_剪切ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ToolStripMenuItem3 is a separator rather than a menu item. It only draws a dividing line in
    ''' its strip and offers no click action to handle.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents richtextbox_粘贴ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbxs_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label

    ''' <summary>
    ''' These private flags are separate fields from the public Sou_ flags above. Setting one pair
    ''' does not change the other.
    ''' </summary>
    Private _Sh_Flag As Boolean
    ''' <summary>
    ''' Both flags are False until code in this class assigns them, because that is the default for
    ''' a Boolean field.
    ''' </summary>
    Private _ZF_Flag As Boolean

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form still releases its window handle and child
        ' controls even if disposing the component container throws.
        Try
            ' The container is released only on an explicit Dispose. When disposing is False the
            ' call comes from finalization, and other managed objects may already be gone. The
            ' Nothing check covers a form whose designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container in turn disposes each component that was added to it, so
                ' components registered there need no separate Dispose call.
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
