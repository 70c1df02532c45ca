''' <summary>
''' The main window's left-hand and panel buttons: a flat button that shows its picture.
''' </summary>
Public Class Uc_Btn_Mid
    Inherits Button
End Class
