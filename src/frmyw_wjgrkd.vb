' Declares the designer-maintained half of a Windows Forms form: the Dispose override, which
' releases the components container and then the base form, and the fields for the form's
' controls. The control fields are Friend, so other code in the same assembly can reach them. They
' are also WithEvents, so handlers declared with Handles in this class bind to whichever instance
' each field holds. Three private Boolean flags at the end are state shared by the rest of the
' class.
Imports System.Data.OleDb
Imports NPOI.HPSF
Imports NPOI.XSSF.UserModel
Imports NPOI.SS.UserModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_wjgrkd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even when disposing the
        ' components container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing is True), not
            ' during finalization, and only if the container was ever created.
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
    ''' Assigning a different instance to any WithEvents field detaches the Handles-bound handlers
    ''' from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents DGV As lanrinia.DataGridViewYwDj
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Uc_Gys1 As lanrinia.Uc_Gys
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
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
    Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents 导入外加工验收单的产品清单ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

                                '声明一名为“Class_Dgv”的Class_SQLRD_DT_DGV类
                                '声明一名为“SqlStr”的字符串变量
    '----调用本窗体的窗体变量----
    ''' <summary>
    ''' Boolean fields cannot be Nothing, so these private flags start as False until assigned.
    ''' </summary>
    Private _TH_Flag As Boolean
    ''' <summary>
    ''' Because this flag is Private, only members of this class, across all its partial
    ''' declarations, can change it, and any read before it is assigned sees False.
    ''' </summary>
    Private _Sh_Flag As Boolean
    Private _ZF_Flag As Boolean
End Class
