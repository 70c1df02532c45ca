' Partial designer class for the Windows form frmzzyl. It releases the designer's component
' container when the form is disposed and declares event-capable fields for menu items, buttons,
' check boxes, a panel, a label and a context menu. It also holds form-level state: three unsized
' arrays and one Long. All of this state is shared by whatever parts of the class handle the
' declared controls.
Imports NPOI
Imports NPOI.SS
Imports NPOI.SS.Util
Imports NPOI.XSSF
Imports NPOI.XSSF.UserModel
Imports NPOI.HSSF
Imports NPOI.OpenXml4Net
Imports NPOI.OpenXml4Net.OPC
Imports NPOI.OpenXmlFormats
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmzzyl
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs, and the form's own handles are
        ' released, even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone. The container is Nothing when the designer created no components.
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
    ''' WithEvents lets handlers elsewhere in the partial class attach to these controls through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents 材质ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 其它属性ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 辅助编号1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 辅助编号2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btntvkcyl_dispitem As System.Windows.Forms.Button
    Friend WithEvents btntvkcyl_prn As System.Windows.Forms.Button
    Friend WithEvents chkyl_level As System.Windows.Forms.CheckBox
    Friend WithEvents chknokcs As System.Windows.Forms.CheckBox
    Friend WithEvents chkCp_Nokcs As System.Windows.Forms.CheckBox
    Friend WithEvents chknoxql As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispCPQD As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnlyDispQQCP As System.Windows.Forms.CheckBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents btnZzANDXs As System.Windows.Forms.Button
    Friend WithEvents lbhj As System.Windows.Forms.Label
    Friend WithEvents btncreat_scrwd As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_sp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看商品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制产品编号ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制产品名称ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 选中当前选中行置为选取状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消当前选中行的选取状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 选取所有行ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 反向选取所有行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消所有行的选取ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Arrays declared without bounds stay Nothing until they are ReDim'd or assigned, so any code
    ''' that reads them before then must check for Nothing.
    ''' </summary>
    Dim Temp_Table_YyZZS() As _Temp_Table_YyZZS

    ''' <summary>
    ''' A Long field starts at 0 until the form's code sets it.
    ''' </summary>
    Dim YL_level As Long

    Dim CP_Pre_Load() As _CP_Pre_Load

    ''' <summary>
    ''' Like the arrays above, this is Nothing until it is sized or assigned.
    ''' </summary>
    Dim select_cpbh() As String

    '存储需打印的树节点信息


End Class
