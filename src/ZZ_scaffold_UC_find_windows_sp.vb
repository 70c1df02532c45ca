' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class UC_find_windows_sp
    Inherits UserControl
End Class
