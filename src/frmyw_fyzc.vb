' Declares the form's controls as WithEvents fields, keeps two private Boolean flags, and disposes
' the designer's component container together with the form.
Imports System.io.Ports
Imports lanrinia.PgDic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_fyzc
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this partial class attach to these controls' events through
    ''' Handles clauses, so any Handles clause naming a field must change if that field is renamed.
    ''' </summary>
    Friend WithEvents lbDj_Staterq As System.Windows.Forms.Label
    Friend WithEvents lbrecrq As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Pansendywlx As System.Windows.Forms.Panel
    Friend WithEvents cmbsendbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents UC_ywdj_pic_list1 As UC_ywdj_pic_list
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents txtsfkd_djbh As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbfp_lx As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents dtpfp_rq As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtfp_rq As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkdk_flag As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BtnHelp As System.Windows.Forms.Button

    ''' <summary>
    ''' Boolean fields start as False until code sets them.
    ''' </summary>
    Private _Sh_Flag As Boolean
    Private _ZF_Flag As Boolean  '20170706 增加作废标志,

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' AndAlso short-circuits, so components is disposed only when disposing is True and
            ' the container exists; when disposing is False, managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally, so the base Form cleanup still runs if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
