' Opens the shared help viewer on the "费用支出" topic when this form's help button is clicked.
Imports NPOI.OpenXmlFormats.Wordprocessing
Imports Newtonsoft.Json
Imports LitJson


Partial Public Class frmyw_fyzc
    Inherits System.Windows.Forms.Form

    Private Sub BtnHelp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Call MyProg.Mdl_公共子程序.Show_Help("费用支出")
    End Sub
End Class
