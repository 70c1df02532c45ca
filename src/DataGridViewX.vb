' Turns the Enter key into a Tab, so pressing Enter moves to the next cell instead of the next
' row.
Imports System.Windows.Forms

Public Class DataGridViewX
    Inherits DataGridView

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If msg.WParam.ToInt32 = Keys.Enter Then
            SendKeys.Send("{TAB}")
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
