' Partial designer half of a Windows Forms form: it declares the form's controls and menu items as
' fields and disposes the form's component container. Declaring the controls WithEvents lets event
' handlers attach to them through Handles clauses. Dispose frees the container first and then the
' base form. Two private Boolean flags start out False.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_bfd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed objects must
            ' not be touched. The components field stays Nothing until something assigns it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form then releases its window handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from code anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BtnHelp As Button
    Friend WithEvents PanMenu As Panel
    Friend WithEvents BtnSelect_yggh As Button
    Friend WithEvents btnfind_dj As Button
    Friend WithEvents Pansh As Panel
    Friend WithEvents lbshr As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents lbshrq As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Panzf As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents lbzfrq As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lbzfr As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Pansend As Panel
    Friend WithEvents Pansendstate As Panel
    Friend WithEvents lbDj_Staterq As Label
    Friend WithEvents lbrecrq As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Pansendywlx As Panel
    Friend WithEvents cmbsendbz As ComboBox
    Friend WithEvents Label25 As Label
    Friend WithEvents cmbsendywlx As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btnchg As Button
    Friend WithEvents ContextMenuStrip_chg As ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As ToolStripMenuItem

#Region "窗体加载"
    '公共类对象

#End Region

#Region "参数传递变量,实现窗体跳转"
#End Region

#Region "自用属性"

    ''' <summary>
    ''' A class-level Dim is Private, so only this class can see these flags.
    ''' </summary>
    Dim _Sh_Flag As Boolean
    Dim _ZF_Flag As Boolean
#End Region

End Class
