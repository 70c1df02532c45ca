' Declares the designer-made half of a Windows Forms form: its child controls (labels, panels,
' date and text inputs, a picture-list user control, a help button) and two Boolean state fields,
' and releases the designer's component container when the form is disposed.
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Management
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_qtsr
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form still disposes itself even if releasing the
        ' components throws.
        Try
            ' Components are released only when disposing is True, meaning a Dispose call rather
            ' than finalization; components stays Nothing when no designer component needed a
            ' container.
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
    ''' WithEvents lets Handles clauses bind event handlers to these controls.
    ''' </summary>
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lbshrq As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panzf As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lbzfrq As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbzfr As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents UC_ywdj_pic_list1 As UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents chkdk_flag As System.Windows.Forms.CheckBox
    Friend WithEvents dtpfp_rq As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtfp_rq As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtsfkd_djbh As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbfp_lx As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BtnHelp As Button

    '----来自明细账表的单据是否是审核过的单据
    '----来自明细账表的单据是否是作废过的单据
    '声明、单据DGV的相应信息
    '----提示当前的记录是否审核过、
    Dim _Sh_Flag As Boolean
    '----当前的记录是否作废过
    Dim _ZF_Flag As Boolean
End Class
