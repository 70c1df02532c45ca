Partial Class frmyw_wjgdhd
    Inherits System.Windows.Forms.Form

End Class
