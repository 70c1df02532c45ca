' Holds the designer-side declarations of a Windows Forms form: the controls it hosts as fields,
' the container for designer-created components, and a Dispose override that releases that
' container before the base form cleans up. The control fields are Friend WithEvents, so event
' handlers elsewhere in the partial class can bind to them through Handles clauses. Three private
' Boolean flags sit alongside and start as False until other code sets them.
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports NPOI
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Management

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_scrkd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees MyBase.Dispose still runs if disposing the components container
        ' throws, so the form's own resources are always released.
        Try
            ' When disposing is False the call comes from the finalizer and managed objects must
            ' not be touched. components stays Nothing if the designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form releases its window handle and disposes its child controls, so the
            ' control fields below need no separate disposal here.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means assigning a new instance to any of these fields moves Handles-bound
    ''' handlers to that instance automatically.
    ''' </summary>
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbllr As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Identifiers written in Chinese characters are valid VB names and must be referenced exactly
    ''' as spelled.
    ''' </summary>
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents cmbgx As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_yggh_rkr As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_yggh_jsr As System.Windows.Forms.Button
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents btnscrwd_in As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite the menu-item style name, this field is typed as a ToolStripSeparator.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 计算材料库存最多可组装的成品数量ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents Pansh As System.Windows.Forms.Panel
    Friend WithEvents lbshr As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lbshrq As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panzf As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lbzfrq As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbzfr As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents 导入生产验收单的产品清单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnscrwd_bcpin As System.Windows.Forms.Button
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 统一数量ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem


    '下面几个值是为了下达计划任务时，生产验收单减去相应的库存需要用到的

    Private _TH_Flag As Boolean
    Private _Sh_Flag As Boolean
    Private _ZF_Flag As Boolean

End Class
