' Declares the designer-managed half of a Windows Forms form for editing a business document: a
' DataGridViewYwDj grid, header fields such as date pickers, combo boxes and text boxes, buttons,
' status panels and labels, and two context menus whose item names describe row operations. Each
' control is a WithEvents field, so event handlers can attach to it with Handles clauses anywhere
' in this partial class. Dispose releases the designer's component container before the base form.
' A region of fields holds grid column metadata, SQL helpers, and a document number with audit and
' void flags that a caller can set before the form is used.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports kcglsys.KCGL_public__Sp
Imports kcglsys.KCGL_public_function
Imports kcglsys.KCGL_public_module
Imports kcglsys.KCGL_public_process

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_sclcb
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs if disposing the component
        ' container throws, so the form's own handle and child controls are released either way.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be finalized, so the container is disposed only on an explicit
            ' Dispose; components may also be Nothing if the designer created no components
            ' needing it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing disposing through lets the base Form apply the same
            ' explicit-versus-finalizer split to its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Main document grid, typed as a project control rather than a plain DataGridView; WithEvents
    ''' lets its events be handled with Handles clauses.
    ''' </summary>
    Friend WithEvents DGV As DataGridViewYwDj
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    Friend WithEvents cmbdjzt As System.Windows.Forms.ComboBox
    Friend WithEvents 生产工序流程_下移 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产工序流程_上移 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 生产工序流程_清空表格 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 生产工序流程_删除所有空行 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产工序流程_插入空行 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Context menu whose items share the 生产工序流程_ prefix and, as their names state, cover
    ''' inserting, deleting, clearing and moving rows.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_scgxlc As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 生产工序流程_删除工序中间的空行 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生产工序流程_删除选中行 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LBZF_state As System.Windows.Forms.Label
    Friend WithEvents TxtDjbh As System.Windows.Forms.TextBox
    Friend WithEvents LbSh_State As System.Windows.Forms.Label
    Friend WithEvents Cmbjsr As comboboxYG
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTPJhrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents 删除所有空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnLook_History As System.Windows.Forms.Button
    Friend WithEvents BtnDj_Down As System.Windows.Forms.Button
    Friend WithEvents BtnDj_Up As System.Windows.Forms.Button
    Friend WithEvents BtnEdit As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    ''' <summary>
    ''' Second context menu whose items (view product, insert blank row, delete rows, clear table,
    ''' move up or down) largely mirror the 生产工序流程_ set.
    ''' </summary>
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 插入空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 删除产品间的空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除选中行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清空表格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_cpbh As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_scrwd_djbh As System.Windows.Forms.Button
    Friend WithEvents txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtscrwd_djbh As System.Windows.Forms.TextBox
    Friend WithEvents lbdisp_spxx As System.Windows.Forms.Label
    Friend WithEvents txtscsl As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnreadcp As System.Windows.Forms.Button
    Friend WithEvents btnin_scrwd As System.Windows.Forms.Button
    Friend WithEvents btngxwl_find As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents btnscjfb As System.Windows.Forms.Button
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
    Friend WithEvents btnlookscjd As System.Windows.Forms.Button
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' Project user control for the document's picture list, paired with the lbdispic link label.
    ''' </summary>
    Friend WithEvents UC_ywdj_pic_list1 As UC_ywdj_pic_list
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtxsdd_djbh As System.Windows.Forms.TextBox
    Friend WithEvents btnin_xsdd As System.Windows.Forms.Button

#Region "变量定义"

    ''' <summary>
    ''' Unlike the controls above, this user control field is not WithEvents, so its events cannot
    ''' be bound with Handles and would need AddHandler to be handled.
    ''' </summary>
    Private UClefttree As UC_LeftTree

    ''' <summary>
    ''' The column metadata arrays are declared without bounds, so each is Nothing until assigned;
    ''' code that indexes them has to assign them first, and if they describe the same columns their
    ''' lengths must agree.
    ''' </summary>
    Private DGVCOL_name() As String
    Private DGVCOL_Type() As System.Type
    Private DGVCOL_DispFlag() As Boolean
    Private DGVCOL_Sort() As String
    ''' <summary>
    ''' Helper object kept as a field so it lives as long as the form rather than a single method
    ''' call.
    ''' </summary>
    Private Class_Dgv As Class_SQLRD_DT_DGV

    ''' <summary>
    ''' Single shared SQL text field, so each query built into it overwrites the previous one; a
    ''' method must not rely on its value after calling another that also sets it.
    ''' </summary>
    Private SqlStr As String
    Private Sp As Class_SP
    ''' <summary>
    ''' Dim at class level gives Private access, the same as the fields around it.
    ''' </summary>
    Dim Work_State_str As String

    '传递进来的出库单号
    Public Sou_djbh As String

    '传递进来的出库单 状态 是否要审核 或者 是否要作废 的标志
    Public Sou_Dj_Sh_Flag As Boolean
    ''' <summary>
    ''' Like Sou_Dj_Sh_Flag, this Boolean defaults to False, so a caller that sets neither flag
    ''' opens the document with no audit or void request.
    ''' </summary>
    Public Sou_Dj_ZF_Flag As Boolean



    Private _Sh_Flag As Boolean             '审理过程中 到数据库中去查找记录 的审核标志，以保证不在 审核的时候，是否有其他用户进行过审核 或 作废的操作
    Private _ZF_Flag As Boolean             '审理过程中 到数据库中去查找记录 的作废标志，以保证不在 审核的时候，是否有其他用户进行过审核 或 作废的操作

#End Region

End Class
