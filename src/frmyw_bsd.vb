' Designer-side half of a Windows Forms form. It releases the designer's component container when
' the form is disposed and declares every control the form carries: a document grid, save, edit,
' print and close buttons, two context menus of commands, and status panels such as Pansend, Pansh
' and Panzf with their labels. It also holds the private state the rest of the class works with,
' plus the public Sou_ fields that other forms write when they call it directly. Option Explicit
' On makes every variable in the file need a declaration.
Option Explicit On
Imports System.Runtime.InteropServices '调用windows api所需要引入的类
Imports System.Drawing.Drawing2D
Imports lanrinia.Class_ClientSocket
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_bsd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws,
        ' so the base form still releases its window handle and child controls.
        Try
            ' Components are disposed only on an explicit Dispose call, when disposing is True.
            ' During finalization other managed objects may already be collected, so they are left
            ' alone. The step is also skipped when components is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passes the same flag on, so the base class runs its own cleanup on both the explicit
            ' and the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this class bind to these controls' events with Handles clauses.
    ''' Assigning a different control to the field moves those bindings to the new control. Friend
    ''' access makes the controls reachable from any code in the same assembly.
    ''' </summary>
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnLook_History As System.Windows.Forms.Button
    Friend WithEvents BtnDj_Down As System.Windows.Forms.Button
    Friend WithEvents BtnDj_Up As System.Windows.Forms.Button
    Friend WithEvents BtnEdit As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents lbhjcb As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 插入空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除产品间的空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除选中行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除所有空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清空表格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Typed as the project's own grid class rather than the stock DataGridView, so its members and
    ''' events are those of that class.
    ''' </summary>
    Friend WithEvents DGV As lanrinia.DataGridViewYwDj
    Friend WithEvents lbhjzl As System.Windows.Forms.Label
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    Friend WithEvents LBhjsl As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents BtnLook_scrwd As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbck As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbDj_State As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LBZF_state As System.Windows.Forms.Label
    Friend WithEvents TxtDjbh As System.Windows.Forms.TextBox
    Friend WithEvents LbSh_State As System.Windows.Forms.Label
    Friend WithEvents CmbJsr As lanrinia.comboboxYG
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents PanMenu As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents Pansend As System.Windows.Forms.Panel
    Friend WithEvents Pansendstate As System.Windows.Forms.Panel
    Friend WithEvents lbDj_Staterq As System.Windows.Forms.Label
    Friend WithEvents lbrecrq As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    Friend WithEvents cmbsendbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Pansh As System.Windows.Forms.Panel
    Friend WithEvents lbshr As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lbshrq As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panzf As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lbzfrq As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbzfr As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnchg As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_chg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private UCLeftTree As UC_LeftTree '业务单据的查询树形控件。  
    ''' <summary>
    ''' These four arrays are declared without a size, so each is Nothing until an array is assigned
    ''' to it. Indexing one before that throws a NullReferenceException.
    ''' </summary>
    Private DGVCOL_name As String()
    Private DGVCOL_Type As Type()
    Private DGVCOL_DispFlag As Boolean()
    Private DGVCOL_Sort As String()
    ''' <summary>
    ''' Only a reference is declared here. No instance exists until one is assigned, and the same
    ''' holds for Sp.
    ''' </summary>
    Private Class_Dgv As Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Kept at class level, so the text last assigned stays available to later calls until it is
    ''' overwritten.
    ''' </summary>
    Private SqlStr As String
    Private Sp As Class_SP        '打开解决方案的类
    Private Work_State_str As String  '当前动作状态。

    '从其他窗体直接调用显示单据制作动作时要调用的成员
    Public Sou_djbh As String
    ''' <summary>
    ''' As plain public fields, these give no notice when they are set. A caller's value is seen
    ''' only by code that reads it after the assignment. Both start as False.
    ''' </summary>
    Public Sou_Dj_Sh_Flag As Boolean    '是否显示成提交或审核状态的标识。用来匹配工具栏的Con_Tag编号值。
    Public Sou_Dj_ZF_Flag As Boolean    '是否显示成作废状态的标识。用来匹配工具栏的Con_Tag编号值。

    ''' <summary>
    ''' Starts as False, like _ZF_Flag below, until code in this class sets it. Because it is
    ''' Private, no other form can change it directly.
    ''' </summary>
    Private _Sh_Flag As Boolean      '此标识用于用户身份是否设置状态标识。
    Private _ZF_Flag As Boolean
End Class
