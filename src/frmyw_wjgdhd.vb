' Partial form class that frees its designer component container on disposal and declares two
' private Boolean flags.
Imports Newtonsoft.Json
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmyw_wjgdhd
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so the base form is disposed even if freeing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的

    Dim _Sh_Flag As Boolean
    ''' <summary>
    ''' Both flags start as False, the Boolean default.
    ''' </summary>
    Dim _ZF_Flag As Boolean

End Class
