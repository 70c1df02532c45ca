' Partial designer half of a Windows Form: it declares the controls the form holds as fields and
' releases the form's component container when the form is disposed. The control fields are
' declared here, while their creation and layout are not in this file. Two private Boolean flags
' are also kept as form state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_cgys
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base class Dispose run even if disposing the component
        ' container throws.
        Try
            ' The container is freed only on an explicit Dispose (disposing is True), not from a
            ' finalizer. The Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same disposing value on lets the base Form release its handle and child
            ' controls in the matching mode.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the rest of the partial class bind to each control's
    ''' events. Friend exposes the controls to other code in the same assembly.
    ''' </summary>
    Friend WithEvents Uc_Gys1 As lanrinia.Uc_Gys
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents 导入采购订单的产品清单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入采购到货单的产品清单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btncreat_cgrkd As System.Windows.Forms.Button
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
    Friend WithEvents ContextMenuStrip_chg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnLook_scrwd As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbcg_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' These private flags start as False until code in the class sets them.
    ''' </summary>
    Private _Sh_Flag As Boolean
    Private _ZF_Flag As Boolean

End Class
