' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class UC_imglist
    Inherits UserControl
End Class
