' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class frmyw_chtjd
    Inherits Form
End Class
