Imports Newtonsoft
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Management
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_xsht
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the component container
        ' throws, so the form's handle and child controls are still released.
        Try
            ' components stays Nothing when no container-owned components were created. When
            ' disposing is False the call comes from finalization, and managed objects must not be
            ' touched then.
            If disposing AndAlso components IsNot Nothing Then
                ' Container.Dispose disposes every component registered in the container, so
                ' components added to it need no separate Dispose call here.
                components.Dispose()
            End If
        Finally
            ' The same disposing flag is passed on so that the base Form follows the matching
            ' path, either explicit disposal or finalization.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Fields declared WithEvents let methods with a Handles clause on them receive their events.
    ''' Assigning a new object to one of these fields detaches those handlers from the old object
    ''' and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' DateTimePicker.Value is a DateTime that carries a time part, so code that compares dates
    ''' alone has to drop that part first.
    ''' </summary>
    Friend WithEvents DTPjhrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents 从销售报价导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Uc_kh1 As lanrinia.Uc_kh
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents btnoutpic As System.Windows.Forms.Button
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
    Friend WithEvents Pansend As System.Windows.Forms.Panel
    Friend WithEvents Pansendstate As System.Windows.Forms.Panel
    Friend WithEvents lbDj_Staterq As System.Windows.Forms.Label
    Friend WithEvents lbrecrq As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    Friend WithEvents cmbsendbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnchg As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_chg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link text is clicked, and that is the event a
    ''' handler on lbdispic would respond to.
    ''' </summary>
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents lbhjsqje As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btncreat_dj As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_creat_dj As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 导出生成销售订单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_richtextbox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents richtextbox_复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents richtextbox_剪切ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator cannot be selected. It only draws a divider between the menu items
    ''' around it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents richtextbox_粘贴ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbxs_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label

    '客户选择

    Public Sou_Dj_Sh_Flag As Boolean		'从单号是否审核
    ''' <summary>
    ''' Sou_Dj_Sh_Flag and Sou_Dj_ZF_Flag are Public fields rather than properties. Any code holding
    ''' a reference to the form can write them, with no check or notification when they change, and
    ''' both start as False.
    ''' </summary>
    Public Sou_Dj_ZF_Flag As Boolean		'从单号是否作废
    ''' <summary>
    ''' Each new form instance starts with both flags False, as unapproved and not voided, until
    ''' code sets them.
    ''' </summary>
    Private _Sh_Flag As Boolean		'审核
    ''' <summary>
    ''' Private access covers every part of the partial class frmyw_xsht, so code in any of its
    ''' parts can read or set this flag.
    ''' </summary>
    Private _ZF_Flag As Boolean		'作废	
End Class
