' Declares the designer half of a Windows Forms document-entry form: every control the form shows,
' the Dispose override that frees them, and the private and public fields that the form's logic in
' its other partial part reads and writes. Because the controls are declared WithEvents, handlers
' elsewhere can attach to them with Handles clauses. A caller sets the public Sou_ fields before
' showing the form. The code then works through the column-definition arrays, the shared SQL
' string and the two status flags.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_wtwjgd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws,
        ' so the form's window handle and child controls are still released.
        Try
            ' When disposing is False the call comes from finalization, and managed objects must
            ' not be touched. The Nothing check covers a form whose container was never assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form.Dispose disposes the child controls in the Controls collection and
            ' destroys the window handle.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach each control directly. WithEvents allows
    ''' event handlers to bind by Handles clause rather than AddHandler.
    ''' </summary>
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The grid is a custom DataGridViewYwDj rather than a plain DataGridView, so any column or
    ''' editing behaviour it adds comes from that class.
    ''' </summary>
    Friend WithEvents DGV As DataGridViewYwDj
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TxtOther_ydsx As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents BtnRead_htfb As System.Windows.Forms.Button
    Friend WithEvents cmbfzr As System.Windows.Forms.ComboBox
    Friend WithEvents cmbfkfs As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbjhfs As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnLook_History As System.Windows.Forms.Button
    Friend WithEvents BtnDj_Down As System.Windows.Forms.Button
    Friend WithEvents BtnDj_Up As System.Windows.Forms.Button
    Friend WithEvents BtnEdit As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    ''' <summary>
    ''' Visual Basic accepts Chinese characters in identifiers, so these menu item names are
    ''' ordinary fields and can be renamed like any other.
    ''' </summary>
    Friend WithEvents 导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 删除产品间的空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除选中行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除所有空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents 插入空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbhjzl As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbDj_State As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbhjje As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents 查看产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LBZF_state As System.Windows.Forms.Label
    Friend WithEvents TxtDjbh As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LbSh_State As System.Windows.Forms.Label
    Friend WithEvents CmbJsr As comboboxYG
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    Friend WithEvents DTPyxrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LBhjsl As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    ''' <summary>
    ''' A ContextMenuStrip does nothing until it is assigned to a control's ContextMenuStrip
    ''' property or shown explicitly.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 清空表格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    ''' <summary>
    ''' Uc_Gys1 and UC_ywdj_pic_list1 are user controls whose behaviour is defined in their own
    ''' classes.
    ''' </summary>
    Friend WithEvents Uc_Gys1 As Uc_Gys
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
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
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    Friend WithEvents cmbsendbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UC_ywdj_pic_list1 As UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level declares Private fields. Like the other reference fields below, this one
    ''' holds Nothing until assigned, so code using it must run after it is created.
    ''' </summary>
    Dim UClefttree As UC_LeftTree   '实例化工具条控件类

    Dim Gys As Class_GYS           '实例化客户资料类

    ''' <summary>
    ''' The four column arrays describe the same grid columns, so entry i in each is read together.
    ''' Resizing one without the others misaligns names, types, visibility and sorting.
    ''' </summary>
    Dim DGVCOL_name() As String      '单据表的列名 数组
    Dim DGVCOL_Type() As System.Type   '单据表的 列属性 数组
    Dim DGVCOL_DispFlag() As Boolean   '单据表的 列是否显示 数组
    Dim DGVCOL_Sort() As String       '单据表的 排序功能 数组


    ''' <summary>
    ''' Reference-type field that starts as Nothing until the form assigns it.
    ''' </summary>
    Dim Class_Dgv As Class_SQLRD_DT_DGV
    ''' <summary>
    ''' A single scratch string reused for many queries, so its value is only valid until the next
    ''' statement that overwrites it.
    ''' </summary>
    Dim SqlStr As String            '临时用作SQL语句

    ''' <summary>
    ''' Starts as Nothing like the other object fields.
    ''' </summary>
    Dim Sp As Class_SP               '实例化上传下载功能类
    ''' <summary>
    ''' Holds a String state marker. Comparisons against it are exact string matches, so spelling
    ''' and case must agree with the values assigned.
    ''' </summary>
    Dim Work_State_str As String    '标识窗体打开后的工作状态

    ''' <summary>
    ''' Public so the opening code can set it before the form is shown. Until set it is Nothing.
    ''' </summary>
    Public Sou_djbh As String          '用于定义外部单据是否能打开此页面
    ''' <summary>
    ''' Booleans default to False, so an external caller that sets neither flag opens the document
    ''' as neither audited nor voided.
    ''' </summary>
    Public Sou_Dj_Sh_Flag As Boolean   '外部审核标记
    Public Sou_Dj_ZF_Flag As Boolean   '外部作废标记

    ''' <summary>
    ''' The form's own audit and void flags are kept separate from the public Sou_ flags. Nothing
    ''' here links them, so any copying between the two pairs must happen in the form's logic.
    ''' </summary>
    Dim _Sh_Flag As Boolean      '单据审核标志
    Dim _ZF_Flag As Boolean      '单据作废标志
End Class
