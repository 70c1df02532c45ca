' TEMPORARY build scaffold: delete this file when the real class is written.
Public Class Class_MyInData
End Class
