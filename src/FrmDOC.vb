' Declares designer-managed controls for the FrmDOC form, one label and five combo boxes, each
' declared WithEvents so Handles clauses can bind to its events.
#Region "语句引用"
Imports System.Data.SqlClient
Imports System.Text
Imports NPOI.XSSF.UserModel
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDOC
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label54 As System.Windows.Forms.Label
    ''' <summary>
    ''' Being Friend, these combo boxes are reachable from any code in the same assembly.
    ''' </summary>
    Friend WithEvents cmbscgy5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbscgy4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbscgy3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbscgy2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbscgy1 As System.Windows.Forms.ComboBox

#Region "全局变量"

#End Region

End Class
