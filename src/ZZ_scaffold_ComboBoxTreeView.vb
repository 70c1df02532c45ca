' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class ComboBoxTreeView
    Inherits ComboBox
End Class
