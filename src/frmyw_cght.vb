Imports System.Data.SqlClient
Imports Newtonsoft.Json
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_cght
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block always runs the base Form disposal, even if disposing the component
        ' container throws. Without it the window handle and other base resources would stay
        ' alive.
        Try
            ' Components are disposed only on a call from Dispose(), not from the finalizer
            ' (disposing False), because other managed objects may already be finalized by then.
            ' The container stays Nothing when the form holds no component that needs it, hence
            ' the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each Friend WithEvents field can be named in a Handles clause anywhere in this partial
    ''' class. Visual Basic wraps every WithEvents field in a property, so assigning a different
    ''' control to one of these fields detaches its handlers from the old instance and attaches them
    ''' to the new one. Friend access also lets other code in the same assembly read and change
    ''' these controls directly.
    ''' </summary>
    Friend WithEvents BtnLook_History As System.Windows.Forms.Button
    Friend WithEvents lbhjzl As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DTPjhrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Visual Basic identifiers may contain Chinese characters, so these menu item names are
    ''' ordinary identifiers. Any Handles clause or reference must spell them exactly, including the
    ''' ToolStripMenuItem suffix.
    ''' </summary>
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents 从采购询价导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    ''' <summary>
    ''' The Uc_Gys type is written without a namespace, so it must resolve through the project's
    ''' default or imported namespaces. UC_ywdj_pic_list1 is different: it is fully qualified with
    ''' lanrinia.
    ''' </summary>
    Friend WithEvents Uc_Gys1 As Uc_Gys
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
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
    ''' <summary>
    ''' This context menu and ContextMenuStrip_creat_dj and ContextMenuStrip_richtextbox are
    ''' separate fields. Which items each one shows depends on how the items are added to it, not on
    ''' the order they are declared here.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_chg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents lbhjsqje As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btncreat_dj As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_creat_dj As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 导出生成采购订单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_richtextbox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents richtextbox_复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents richtextbox_剪切ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its name, this field is declared as a ToolStripSeparator, not a ToolStripMenuItem.
    ''' Code that treats it as a clickable or checkable menu item would not compile against this
    ''' type.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents richtextbox_粘贴ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbcg_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

    ''' <summary>
    ''' Private flags that also start False. Only code inside this class can change them.
    ''' </summary>
    Private _Sh_Flag As Boolean
    ''' <summary>
    ''' Both flags sit beside the designer's controls but are not controls. Any logic that reads
    ''' them sees False until some member of this class sets them, because Boolean fields start that
    ''' way.
    ''' </summary>
    Private _ZF_Flag As Boolean
End Class
