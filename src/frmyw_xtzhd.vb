' Designer-side half of a Windows Forms form: it declares the form's panels, labels, buttons,
' combo boxes, a menu item and a custom grid as fields, and releases the designer's component
' container on disposal. Two private Boolean flags share the class state with the form's other
' partial half. Dispose frees the container first and then always hands off to the base Form.
Imports System
Imports System.Data.SqlClient
Imports System.Math
Imports System.Globalization.DateTimeFormatInfo
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_xtzhd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees the base Form is disposed even if releasing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), and
            ' only if the designer created a container.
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
    ''' WithEvents lets methods elsewhere in the class bind to these controls' events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents DGVh As lanrinia.DataGridViewYwDj
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
    Friend WithEvents Pansh As System.Windows.Forms.Panel
    Friend WithEvents lbshr As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lbshrq As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panzf As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents lbzfrq As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lbzfr As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Pansend As System.Windows.Forms.Panel
    Friend WithEvents Pansendstate As System.Windows.Forms.Panel
    Friend WithEvents lbDj_Staterq As System.Windows.Forms.Label
    Friend WithEvents lbrecrq As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    Friend WithEvents cmbsendbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents 查看产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    '定义全局变量：左边树控件；查询数据表q的列名、列类型、列状态、列排序；查询数据表h的列名、列类型、列状态、列排序
    '数据表h的数据宏定义SQL语句、静态ADO访问类、单据状态
    '2个参数：单据编号、审核状态
    ''' <summary>
    ''' These flags are private and separate from the public Sou_Dj_Sh_Flag and Sou_Dj_ZF_Flag, so
    ''' callers outside the form cannot set them directly.
    ''' </summary>
    Private _Sh_Flag As Boolean
    ''' <summary>
    ''' Like _Sh_Flag, this field starts as False, the Boolean default, until other code in the
    ''' class sets it.
    ''' </summary>
    Private _ZF_Flag As Boolean
End Class
