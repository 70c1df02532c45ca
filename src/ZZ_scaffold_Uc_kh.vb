' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class Uc_kh
    Inherits UserControl
End Class
