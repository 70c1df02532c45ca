' Defines the designer-side declarations of a Windows Forms form. Each control on the form,
' including text boxes, combo boxes, buttons, check boxes, panels, tab pages, a data grid, two
' date pickers and a context menu, is held as a Friend WithEvents field, so Handles clauses can
' bind to its events. A few plain fields follow: an OleDb data reader, plus flags and strings that
' hold the form's working state between event handlers. Dispose releases the designer's component
' container first and then always hands off to the base Form.
Imports System.Data.OleDb
Imports System.Drawing.Printing



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmgys
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents gives each control field assembly-wide access and lets Handles clauses
    ''' attach to its events. If the field is reassigned, VB detaches those handlers from the old
    ''' instance and re-attaches them to the new one.
    ''' </summary>
    Friend WithEvents cmbjsfs As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtzje As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbxydj As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbjyfw As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmbfhfs As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtfkqx As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtzqk As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtzfk As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BtnCls As System.Windows.Forms.Button
    Friend WithEvents BtnChg As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnAdd As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Chkbh_Add_1 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSave_xx As System.Windows.Forms.CheckBox
    Friend WithEvents BtnLb_GEt As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' This field's type is not from System.Windows.Forms. Its events and members therefore come
    ''' from ComboBoxTreeView itself, and Handles clauses on it must match that type's event
    ''' signatures.
    ''' </summary>
    Friend WithEvents CmbLb As ComboBoxTreeView
    Friend WithEvents Txtyb As System.Windows.Forms.TextBox
    Friend WithEvents Txtcz As System.Windows.Forms.TextBox
    Friend WithEvents cmbkhh4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtzh4 As System.Windows.Forms.TextBox
    Friend WithEvents cmbkhh3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtzh3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbkhh2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtzh2 As System.Windows.Forms.TextBox
    Friend WithEvents txtsh As System.Windows.Forms.TextBox
    Friend WithEvents CmbKhh1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Txtzh1 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtDz As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Txthttp As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Txtemail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtSj As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtDh As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panbtn As System.Windows.Forms.Panel
    Friend WithEvents Txtbh As System.Windows.Forms.TextBox
    Friend WithEvents LbSou_bh As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LbSou_mc As System.Windows.Forms.Label
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMc As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_bh As System.Windows.Forms.Button
    Friend WithEvents chkstop As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtqq As System.Windows.Forms.TextBox
    Friend WithEvents txtbz As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbqczt As System.Windows.Forms.Label
    Friend WithEvents btnGet_spbh As System.Windows.Forms.Button
    Friend WithEvents paninfo As System.Windows.Forms.Panel
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents MnuReport As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuReport_gysyfzb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuReport_Fkd_Find As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuReport_Gysghhz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuReport_cpcghzb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtzw1 As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtzw2 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtzw3 As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtqq3 As System.Windows.Forms.TextBox
    Friend WithEvents txtemail3 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtsj3 As System.Windows.Forms.TextBox
    Friend WithEvents txtdh3 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtLxr3 As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtqq2 As System.Windows.Forms.TextBox
    Friend WithEvents txtemail2 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtsj2 As System.Windows.Forms.TextBox
    Friend WithEvents txtdh2 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TxtLxr2 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtqq1 As System.Windows.Forms.TextBox
    Friend WithEvents txtemail1 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtsj1 As System.Windows.Forms.TextBox
    Friend WithEvents txtdh1 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtLxr1 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Tabjg As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The only grid declared on the form. Because it is a WithEvents field, cell and selection
    ''' events can be handled directly with Handles DGV.
    ''' </summary>
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnReport As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    ''' <summary>
    ''' VB identifiers may contain any Unicode letters, so this menu item name and the one below are
    ''' valid as written. Any Handles clause or reference to them must use exactly these characters.
    ''' </summary>
    Friend WithEvents 表格设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents 供应商结算ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnselecthkjsfs As System.Windows.Forms.Button
    Friend WithEvents btnselectxydj As System.Windows.Forms.Button
    Friend WithEvents btnselectjyfw As System.Windows.Forms.Button
    Friend WithEvents btnselectfhfs As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtyfk As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declaring this field with Dim at class level makes it Private. An open OleDb data reader
    ''' keeps its connection busy, so the reader held here must be closed before that connection
    ''' runs another command.
    ''' </summary>
    Dim zsqlrd As OleDbDataReader

    ''' <summary>
    ''' This is the only state field declared Public, so code outside the form can read or set it.
    ''' Like any Boolean field, it starts as False.
    ''' </summary>
    Public Chg_Add_Del_Flag As Boolean
    ''' <summary>
    ''' It is Nothing until assigned, so calling a String instance method on it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private Item_Type As String
    ''' <summary>
    ''' It is declared without New, so it stays Nothing until something assigns a Class_GYS
    ''' instance. Any member access before that throws.
    ''' </summary>
    Private Gys As Class_GYS
    ''' <summary>
    ''' Each name in this comma list takes its own As clause, giving two Private Strings that start
    ''' as Nothing and one Private Boolean that starts as False.
    ''' </summary>
    Private Work_State_str As String, _Sou_Bh As String, Disa_Focus_Flag As Boolean

    ''' <summary>
    ''' This attribute marks the method as non-user code, so the debugger steps over it rather than
    ''' into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally ensures MyBase.Dispose still runs even if disposing the component
        ' container throws, so the form's own resources are released in either case.
        Try
            ' When disposing is False, the call comes from finalization, and managed objects must
            ' not be touched, so the container is skipped. The Nothing check covers the case where
            ' no container was ever assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form dispose releases the window handle and disposes the controls in its
            ' Controls collection.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
