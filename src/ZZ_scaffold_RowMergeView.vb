' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class RowMergeView
    Inherits DataGridView
End Class
