Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Management
Imports System.EventArgs
Imports Newtonsoft.Json

Partial Public Class Frmmain
    Inherits System.Windows.Forms.Form

End Class
