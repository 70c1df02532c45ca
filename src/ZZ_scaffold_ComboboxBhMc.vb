' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class ComboboxBhMc
    Inherits ComboBox
    Public Structure Struct_BhMc
        Dim Bh As String
        Dim Mc As String
    End Structure
End Class
