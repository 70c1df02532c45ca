' Declares the designer-managed half of a partial Windows Form class: the controls the form holds
' and a handful of private state fields. The Dispose override frees the designer's components
' container and then always hands off to the base Form's own disposal. Every control is a Friend
' WithEvents field, so event handlers elsewhere in the class that use Handles clauses bind to
' whatever instance is assigned to these fields. The trailing fields have no initializers, so each
' starts at its type default until other code in the class sets it.
Imports System.Data.SqlClient
Imports System.Math
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports Newtonsoft.Json
Imports System.Data


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_xsckd_find
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form still disposes its window handle and child controls
        ' even if disposing the components container throws.
        Try
            ' When disposing is False, the call comes from the finalizer, where other managed
            ' objects must not be touched. Components stays Nothing if the designer never created
            ' it, so both checks are needed before calling Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same disposing flag on lets the base class choose between full managed
            ' cleanup and finalizer-only cleanup.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new instance detaches Handles-bound handlers
    ''' from the old control and attaches them to the new one. Replacing a control at run time
    ''' therefore keeps its events wired.
    ''' </summary>
    Friend WithEvents UC_find_windows_sp1 As UC_find_windows_sp
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Pandj As System.Windows.Forms.Panel
    Friend WithEvents CmbDjState As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbck As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnfind_sp As System.Windows.Forms.Button
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Optdispmode_tj As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_mx As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_dj As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkzt_ZFDJ As System.Windows.Forms.CheckBox
    Friend WithEvents chkzt_YXDJ As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optdjtype_ydd As System.Windows.Forms.RadioButton
    Friend WithEvents optdjtype_zsd As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents btnprn_mult As System.Windows.Forms.Button
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents btndj_cxzf As System.Windows.Forms.Button
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents btndj_zf As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnDjsh As System.Windows.Forms.Button
    Friend WithEvents BtnCxsh As System.Windows.Forms.Button
    Friend WithEvents btndelydd As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents BtnChg As System.Windows.Forms.Button
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip更改 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_scrwd_djbh As System.Windows.Forms.Button
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtxsdd_djbh As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PanPC As System.Windows.Forms.Panel
    Friend WithEvents txtPC As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkTH_True As System.Windows.Forms.CheckBox
    Friend WithEvents chkTH_False As System.Windows.Forms.CheckBox
    Friend WithEvents cmbjsr As comboboxYG
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Uc_kh1 As Uc_kh
    Friend WithEvents btncopydj As System.Windows.Forms.Button
    Friend WithEvents btnselect_xsdd_djbh As System.Windows.Forms.Button
    Friend WithEvents btnadd As System.Windows.Forms.Button
    Friend WithEvents btnaddth As System.Windows.Forms.Button
    Friend WithEvents cmbdk_flag As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents dtpdk_yjrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpdk_yjrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbwl_gs As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkdk_yjrq As System.Windows.Forms.CheckBox
    Friend WithEvents txtwl_ydhm As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents 更改物流信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改到款状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbsfkp As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbfplx As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmbxs_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As Label

    ''' <summary>
    ''' These are plain Private fields, not WithEvents, so no Handles clause can bind to them. Each
    ''' holds its type default, which is Nothing for the reference types here, until assigned.
    ''' </summary>
    Private CLass_Dgv As Class_SQLRD_DT_DGV
    Private SqlStr As String
    Private Dt As DataTable
    ''' <summary>
    ''' The array is Nothing until filled, so any form reading it must test for Nothing before
    ''' taking its Length or indexing into it.
    ''' </summary>
    Public Select_djbh As String() '传给其他窗体的参数
    ''' <summary>
    ''' Unlike Select_djbh, this array is visible only inside this class, and it is likewise Nothing
    ''' until assigned.
    ''' </summary>
    Private Select_rq As DateTime()
    Private _Cur_Find_DJ_TYPE As String
    Private Work_State_str As String
    ''' <summary>
    ''' A Boolean field starts as False, so any code branching on it takes the False path until
    ''' something sets it.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean

    ''' <summary>
    ''' Starts as Nothing rather than an empty string, so calling a String method on it before
    ''' assignment throws a NullReferenceException.
    ''' </summary>
    Private _Outform_in_Sqlstr As String

End Class
