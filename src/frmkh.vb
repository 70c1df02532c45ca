' Holds the designer-maintained half of a Windows Forms form: the container for its components,
' the Dispose override that releases that container, and the WithEvents fields for its text boxes,
' labels, buttons, panel and menu items, plus one string field for the working state.
Imports System.Data.SqlClient
Imports Newtonsoft

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmkh
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed even when disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; the Nothing check skips disposal when the container was never created.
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
    ''' WithEvents lets handlers declared with Handles on these fields follow whatever control is
    ''' assigned to them, so replacing a control rebinds its events.
    ''' </summary>
    Friend WithEvents txtzw2 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtzw3 As System.Windows.Forms.TextBox
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 表格设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents 收款单ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnselectxydj As System.Windows.Forms.Button
    Friend WithEvents btnselectjyfw As System.Windows.Forms.Button
    Friend WithEvents btnselectfhfs As System.Windows.Forms.Button
    Friend WithEvents btnselecthkjsfs As System.Windows.Forms.Button
    Friend WithEvents txtpq_dq As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtpq_sf As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnselect_pq As System.Windows.Forms.Button
    Friend WithEvents txtpq_gb As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtysk As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label

#Region "定义变量"


    ''' <summary>
    ''' 用于添加 修改 删除 状态
    ''' </summary>
    ''' <remarks></remarks>
    Dim Work_State_str As String

#End Region



End Class
