' Declares the designer half of a Windows Forms form. It holds the fields for the form's labels,
' panels, buttons, combo boxes, menu and context-menu items, and two custom user controls. It also
' overrides Dispose to release the designer's component container. Menu items cover merging rows
' of the same product, dialog entry for barcode scanning, importing product lists from purchase
' orders, acceptance and arrival documents, and changing document status, remarks, product
' invoicing details and viewing product pictures. Three private Boolean flags are declared after
' the controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_cgrkd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Form teardown run even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not when
            ' reached from finalization. The Nothing check covers a form whose designer created no
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call disposes the form's handle and child controls, so it runs last and on
            ' both the normal and the exception path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses, so renaming a field
    ''' here breaks every handler that names it.
    ''' </summary>
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入采购订单的产品清单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Uc_Gys1 As Uc_Gys
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents 导入采购验收单的产品清单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入采购到货单的产品清单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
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
    Friend WithEvents btnchg As System.Windows.Forms.Button
    ''' <summary>
    ''' The two items below are shown through this ContextMenuStrip rather than the main menu.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_chg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UC_ywdj_pic_list1 As UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents lbhjsqje As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 更改产品的开票信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbcg_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

    ''' <summary>
    ''' These Boolean fields have no initialiser, so each starts as False until code in the class
    ''' sets it.
    ''' </summary>
    Private _TH_Flag As Boolean
    Private _Sh_Flag As Boolean
    Private _ZF_Flag As Boolean

End Class
