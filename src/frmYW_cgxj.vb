' Holds the designer-maintained part of a Windows Forms form: the controls it exposes as
' WithEvents fields, a Dispose override that releases the designer's component container, and two
' private Boolean flags. The Imports bring the shared lanrinia helper modules into scope so the
' rest of the partial class can call their members unqualified.
Imports lanrinia.Class_public
Imports lanrinia.MyPublic
Imports lanrinia.Class_SQLHelper
Imports lanrinia.LibItemsClass
Imports lanrinia.Class_UserRight
Imports lanrinia.FrmTools
Imports lanrinia.ADOHelper

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_cgxj
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if releasing the component
        ' container throws.
        Try
            ' disposing is False when the call comes from the finalizer, so managed components are
            ' left alone then; components stays Nothing when the designer created no non-visual
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form.Dispose then releases the window handle and the child controls it
            ' owns.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses in the partial class bind to their
    ''' events, and assigning a new object to such a field moves those handlers from the old control
    ''' to the new one.
    ''' </summary>
    Friend WithEvents cmbDj_State As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnLook_History As System.Windows.Forms.Button
    Friend WithEvents lbhjzl As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' Identifiers written in Chinese are legal VB names; renaming one of these fields means
    ''' updating every Handles clause and every reference that uses it.
    ''' </summary>
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Uc_Gys1 As lanrinia.Uc_Gys
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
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
    ''' This menu is a separate component from the form's controls, so it appears in the designer's
    ''' component tray rather than on the form surface.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_chg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents lbhjsqje As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip_richtextbox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents richtextbox_复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents richtextbox_剪切ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents richtextbox_粘贴ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbcg_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

    '采购入库的SQL语句临时用到

    '工作状况 

    Private _Sh_Flag As Boolean 'Form_shopcartList中赋值

    ''' <summary>
    ''' Like _Sh_Flag, this field starts as False until it is assigned, so code that reads it before
    ''' then sees False.
    ''' </summary>
    Private _ZF_Flag As Boolean 'Form_shopcartList中赋值

End Class
