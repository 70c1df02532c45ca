' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class UC_ywdj_pic_list
    Inherits UserControl
End Class
