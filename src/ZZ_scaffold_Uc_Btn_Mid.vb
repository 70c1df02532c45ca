' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class Uc_Btn_Mid
    Inherits Button
End Class
