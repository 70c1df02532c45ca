' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class UC_find_windows_kh
    Inherits UserControl
End Class
