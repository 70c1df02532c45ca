' Declares the designer-managed half of a Windows Forms window built around a document grid (DGV)
' with an editing context menu, save, edit and print buttons, header pickers, review and void
' status panels, and a tab control holding two further grids and a picture list. All controls are
' WithEvents fields, so event handlers in the rest of the partial class can attach through Handles
' clauses. Below the controls sit plain fields that persist between events: four parallel
' column-description arrays for the grid, helper objects, a work-state string, and public fields
' that other code can set on the instance.
Imports System.Data.SqlClient
Imports myvb_kcglsys
Imports NPOI
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports Newtonsoft
Imports myvb_kcglsys.Class1

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_scrwd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form still releases its own window handles even if
        ' disposing the component container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True). From a
            ' finalizer (False), other managed objects may already be finalized, so they are left
            ' alone. The container is Nothing when the form holds no components, hence the null
            ' test.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This call must stay last and unconditional so the Form base class always completes
            ' its own cleanup.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The main grid uses the custom DataGridViewYwDj type rather than the stock DataGridView used
    ''' by dgvcg and dgvwjg further down.
    ''' </summary>
    Friend WithEvents DGV As DataGridViewYwDj
    Friend WithEvents 插入空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除产品间的空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 删除选中行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清空表格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 删除所有空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnEdit As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pantop As System.Windows.Forms.Panel
    Friend WithEvents DTPJhrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LBhjsl As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    ''' <summary>
    ''' CmbJsr is the custom comboboxYG type, not a standard ComboBox, so its members and events
    ''' come from that class.
    ''' </summary>
    Friend WithEvents CmbJsr As comboboxYG
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LbSh_State As System.Windows.Forms.Label
    Friend WithEvents TxtDjbh As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBZF_state As System.Windows.Forms.Label
    Friend WithEvents cmbSc_State As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnDj_Down As System.Windows.Forms.Button
    Friend WithEvents BtnDj_Up As System.Windows.Forms.Button
    Friend WithEvents BtnLook_History As System.Windows.Forms.Button
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents 按销售订单生产导入订单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    ''' <summary>
    ''' Uc_kh1 is a user control of type Uc_kh, dropped onto the form like any other control.
    ''' </summary>
    Friend WithEvents Uc_kh1 As Uc_kh
    Friend WithEvents btnfind_dj As Button
    Friend WithEvents btnzzyl As Button
    Friend WithEvents lbalready_scrk As Label
    Friend WithEvents lbalready_llck As Label
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents 计算材料库存最多可组装的成品数量ToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Tabcpjd hosts the TabPage fields declared with it. dgvcg and dgvwjg are ordinary
    ''' DataGridView controls, each paired with its own code textbox and find or look-up buttons.
    ''' </summary>
    Friend WithEvents Tabcpjd As TabControl
    Friend WithEvents TabPage_cg As TabPage
    Friend WithEvents TabPage_wjg As TabPage
    Friend WithEvents TabPage_gxwl_mx As TabPage
    Friend WithEvents Label4 As Label
    Friend WithEvents dgvcg As DataGridView
    Friend WithEvents dgvwjg As DataGridView
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents BtnSelect_cpbh_cg As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtCpbh_cg As TextBox
    Friend WithEvents btnfinddgv_cg As Button
    Friend WithEvents Panel5 As Panel
    Friend WithEvents btnfinddgv_wjg As Button
    Friend WithEvents BtnSelect_cpbh_wjg As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtCpbh_wjg As TextBox
    Friend WithEvents btnlookdj_cg As Button
    Friend WithEvents btnlookdj_wjg As Button
    Friend WithEvents Pancpjd As Panel
    Friend WithEvents Label15 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Pansh As Panel
    Friend WithEvents lbshr As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Panel7 As Panel
    Friend WithEvents lbshrq As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Panzf As Panel
    Friend WithEvents Panel8 As Panel
    Friend WithEvents lbzfrq As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lbzfr As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Pansend As Panel
    Friend WithEvents Pansendstate As Panel
    Friend WithEvents lbDj_Staterq As Label
    Friend WithEvents lbrecrq As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Pansendywlx As Panel
    Friend WithEvents cmbsendywlx As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Label23 As Label
    Friend WithEvents BtnLook_xsdd As Button
    Friend WithEvents BtnSelect_djbh As Button
    Friend WithEvents txtxsdddh As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents cmbsendbz As ComboBox
    Friend WithEvents UC_ywdj_pic_list1 As UC_ywdj_pic_list
    Friend WithEvents lbdispic As LinkLabel
    Friend WithEvents TabPage_gxwl_hz As TabPage
    Friend WithEvents 查看产品图片ToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Unlike the controls above, this field is Private and not WithEvents, so no Handles clause
    ''' can bind to it. Any handler would need AddHandler, and the field stays Nothing until code
    ''' assigns it.
    ''' </summary>
    Private UClefttree As UC_LeftTree
    '****************一下是DGV的相关数据*********************************
    Dim DGVCOL_name() As String                 '定义一个01字符串名字的数组
    ''' <summary>
    ''' These four arrays are declared without a size, so they are Nothing until assigned or
    ''' ReDim'd. Code that reads them by a shared column index needs all four filled to the same
    ''' length first.
    ''' </summary>
    Dim DGVCOL_Type() As Type                   '定义一个0的格式数组
    Dim DGVCOL_DispFlag() As Boolean            '  定义一个01布尔值的数组
    Dim DGVCOL_Sort() As String                 '定义一个01排序的数组

    ''' <summary>
    ''' A class-level Dim is Private, so Class_Dgv, SqlStr, Sp and KH live only as long as this form
    ''' instance, and each starts as Nothing.
    ''' </summary>
    Dim Class_Dgv As Class_SQLRD_DT_DGV
    Dim SqlStr As String
    Dim Sp As Class_SP
    Dim KH As Class_Kh
    ''''''''''''''''''工作状态///////////////////////////
    Private Work_State_str As String     '工作状态！！！
    ''' <summary>
    ''' Sou_djbh and the two Sou_ flags are Public, so other code can set them on the instance. The
    ''' flags default to False and the string to Nothing if left unset.
    ''' </summary>
    Public Sou_djbh As String
    Public Sou_Dj_Sh_Flag As Boolean
    Public Sou_Dj_ZF_Flag As Boolean
    Public wxxcx_in_djbh As String    '委外需求查询导入单据编号
    ''' <summary>
    ''' These private flags are fields separate from the public Sou_ flags above, and they also
    ''' start as False.
    ''' </summary>
    Private _Sh_Flag As Boolean
    Private _ZF_Flag As Boolean
End Class
