' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class Uc_Gys
    Inherits UserControl
End Class
