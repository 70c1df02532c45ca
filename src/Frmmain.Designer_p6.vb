Partial Class Frmmain
    Inherits System.Windows.Forms.Form

End Class
