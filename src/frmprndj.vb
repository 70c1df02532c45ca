Imports lanrinia.MyYgxx

''' <summary>
''' 打印单据: the document window asks here for the layout file (.frx beside the program), the
''' printer, the copies, pictures, and print or preview (Pre_Flag); the window then prints itself.
''' </summary>
Public Class frmprndj
    Public Pre_Flag As Boolean = False

    Public Sub New(ByVal DGV As DataGridView, ByVal PrnFileName As String, ByVal DjType As String)
        InitializeComponent()
        Me.Text = "打印" & DjType
        LBmain.Text = Me.Text
        ' 产品图片 can only be printed for a grid with product numbers.
        chkpic.Visible = DGV IsNot Nothing AndAlso DGV.Columns.Contains("产品编号")
        Fill_PrnFile(cmbprnfilename, PrnFileName, DjType)
        Fill_Printer(CmbPrinter)
        BtnPrn.Enabled = OC_Check_Ygqx("打印、导出", False, "")
        BtnPre.Enabled = BtnPrn.Enabled
    End Sub

    ''' <summary>The layout files of this document type beside the program, the given one selected.</summary>
    Public Shared Sub Fill_PrnFile(ByVal cmb As ComboBox, ByVal PrnFileName As String, ByVal DjType As String)
        cmb.Items.Clear()
        Try
            For Each fn In IO.Directory.GetFiles(Application.StartupPath, "*.frx")
                Dim nm = IO.Path.GetFileName(fn)
                If DjType = "" OrElse nm.Contains(DjType) Then cmb.Items.Add(nm)
            Next
        Catch ex As Exception
        End Try
        If PrnFileName <> "" AndAlso Not cmb.Items.Contains(PrnFileName) Then cmb.Items.Insert(0, PrnFileName)
        If PrnFileName <> "" Then cmb.SelectedItem = PrnFileName Else If cmb.Items.Count > 0 Then cmb.SelectedIndex = 0
    End Sub

    ''' <summary>The installed printers, the default one selected.</summary>
    Public Shared Sub Fill_Printer(ByVal cmb As ComboBox)
        cmb.Items.Clear()
        Dim Def As String = ""
        Try
            For Each p As String In Drawing.Printing.PrinterSettings.InstalledPrinters
                cmb.Items.Add(p)
            Next
            Def = New Drawing.Printing.PrinterSettings().PrinterName
        Catch ex As Exception
        End Try
        If cmb.Items.Count = 0 Then cmb.Items.Add("默认打印机")
        If Def <> "" AndAlso cmb.Items.Contains(Def) Then cmb.SelectedItem = Def Else cmb.SelectedIndex = 0
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Close_OK(False)
    End Sub

    Private Sub BtnPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPre.Click
        Close_OK(True)
    End Sub

    Private Sub Close_OK(ByVal Pre As Boolean)
        If cmbprnfilename.Text = "" Then
            MessageBox.Show("请先选择打印格式文件！")
            Exit Sub
        End If
        Pre_Flag = Pre
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
