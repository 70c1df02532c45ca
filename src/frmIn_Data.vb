''' <summary>
''' A dialog for choosing where to import records from. Each source button hides the form and asks
''' MyInData to load data from that source, passing the business type Ywlx where the loader takes
''' it. It then opens the product-selection dialog on the same MyInData object. The form's
''' DialogResult becomes OK only when both the load and the product selection succeed, and Cancel
''' when the load fails.
''' </summary>
Public Class frmIn_Data
    Public Ywlx As String = ""
    Public MyInData As New Class_MyInData

    Public Sub New(ByVal _Ywlx As String, ByRef _MyInData As Class_MyInData)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Ywlx = _Ywlx
        MyInData = _MyInData
        ' The record counter is reset to -1 each time the dialog is built, before any import runs.
        MyInData.IN_Rec_num = -1
    End Sub

    Private Sub frmDgvMenu_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape closes the dialog without running any loader.
            Me.Close()
        End If
    End Sub

    Private Sub btnclose_Click(sender As System.Object, e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub


    Private Sub btnIn_ywdj_Click(sender As Object, e As EventArgs) Handles btnIn_ywdj.Click
        ' The form is hidden before the loader and product dialog run, so it stays out of view
        ' while they show their own windows.
        Me.Visible = False
        If MyInData.InData_From_Djbh(Ywlx, "", "") Then
            ' If the load works but product selection is not confirmed, DialogResult is left
            ' unchanged rather than set to OK.
            If Select_Cp() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub BtnIn_txt_Click(sender As Object, e As EventArgs) Handles BtnIn_txt.Click
        Me.Visible = False
        If MyInData.InData_From_Txtfile(Ywlx, "") Then
            If Select_Cp() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub BtnIn_xls_Click(sender As Object, e As EventArgs) Handles BtnIn_xls.Click
        Me.Visible = False
        If MyInData.InData_From_Xlsfile(Ywlx) Then
            If Select_Cp() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub BtnIn_Zzqd_Click(sender As Object, e As EventArgs) Handles BtnIn_Zzqd.Click
        Me.Visible = False
        ' This loader takes no arguments, so Ywlx plays no part here.
        If MyInData.InData_From_Zzqd() Then
            If Select_Cp() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' An exception from the product dialog is shown to the user and counts as not confirmed, so
    ''' the caller never sets OK.
    ''' </summary>
    Private Function Select_Cp() As Boolean
        Try
            Dim F As New FRMIn_Select_Cp(MyInData)
            If F.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("选择产品失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnin_scgx_Click(sender As Object, e As EventArgs) Handles btnin_scgx.Click
        Me.Visible = False
        ' This follows the same load-then-select steps, using another loader that takes no
        ' arguments.
        If MyInData.InData_From_scgx_cpqd() Then
            If Select_Cp() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub
End Class
