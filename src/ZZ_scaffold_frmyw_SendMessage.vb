' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class frmyw_SendMessage
    Inherits Form
End Class
