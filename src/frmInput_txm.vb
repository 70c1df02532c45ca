Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' Code entry for a document's grid, made for a barcode scanner: each code entered (the scanner
''' ends it with Enter) adds its quantity to the grid row holding that product, or fills a new
''' row through the grid's Add_row. The price is written only when the window names a price column.
''' </summary>
Public Class frmInput_txm
    Dim Ywlx As String
    Dim Dwbh As String
    ''' <summary>
    ''' This is the grid being filled. Its YwDjTable supplies the empty-row insert and Add_row used
    ''' in Add_Cp.
    ''' </summary>
    Dim DGV As DataGridViewYwDj
    Dim SL_ColName As String
    ''' <summary>
    ''' When this is empty, the price box is hidden and BtnOk passes "" for the price, so Add_Cp
    ''' never writes a price.
    ''' </summary>
    Dim DJ_ColName As String

    Public Sub New(ByVal _Ywlx As String, ByVal _Dwbh As String, ByVal _DGV As DataGridViewYwDj, ByVal _SL_ColName As String, ByVal _DJ_ColName As String)
        InitializeComponent()
        Ywlx = _Ywlx
        Dwbh = _Dwbh
        DGV = _DGV
        SL_ColName = _SL_ColName
        DJ_ColName = _DJ_ColName
        lbdj.Visible = (DJ_ColName <> "")
        txtdj.Visible = (DJ_ColName <> "")
        ' Starts at 1 and is not cleared after an entry, so repeated scans each add the same
        ' quantity.
        txtsl.Text = "1"
        Me.Text = Ywlx & " - 录入产品"
    End Sub

    Private Sub BtnSelect_cpbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_cpbh.Click
        Dim Ret() As String = Select_cpbh("单选", txtcpbh.Text)
        If Not IsNothing(Ret) Then txtcpbh.Text = Ret(0)
        txtcpbh.Focus()
    End Sub

    ''' <summary>
    ''' One handler serves all three boxes, so Enter in any of them submits. SuppressKeyPress stops
    ''' the Enter from also going on to the box as a key press.
    ''' </summary>
    Private Sub txtcpbh_KeyDown(sender As Object, e As KeyEventArgs) Handles txtcpbh.KeyDown, txtsl.KeyDown, txtdj.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            BtnOk_Click(sender, EventArgs.Empty)
        End If
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Dim Cpbh As String = txtcpbh.Text.Trim
        If Cpbh = "" Then
            txtcpbh.Focus()
            Exit Sub
        End If
        ' Checked here so the CDec call below cannot fail on the quantity.
        If Not IsNumeric(txtsl.Text) Then
            MessageBox.Show("请录入数量！")
            txtsl.Focus()
            Exit Sub
        End If
        If DJ_ColName <> "" AndAlso txtdj.Text.Trim <> "" AndAlso Not IsNumeric(txtdj.Text) Then
            MessageBox.Show("单价要是数值！")
            txtdj.Focus()
            Exit Sub
        End If
        ' The price travels as text; "" means the grid's price is left alone.
        If Add_Cp(Cpbh, CDec(txtsl.Text), IIf(DJ_ColName <> "" AndAlso txtdj.Text.Trim <> "", txtdj.Text, "")) Then
            LBrec.Items.Insert(0, Cpbh & "    " & txtsl.Text & IIf(txtdj.Visible AndAlso txtdj.Text <> "", "    " & txtdj.Text, ""))
        Else
            System.Media.SystemSounds.Beep.Play()
            LBrec.Items.Insert(0, Cpbh & "    ← 产品编号不存在")
        End If
        ' The code box is cleared and focused after every entry, hit or miss, so the next scanned
        ' code starts in an empty box.
        txtcpbh.Text = ""
        txtcpbh.Focus()
    End Sub

    ''' <summary>
    ''' Adds Sl of product Cpbh to the grid. False when the code is not a product.
    ''' </summary>
    Public Function Add_Cp(ByVal Cpbh As String, ByVal Sl As Decimal, ByVal Dj As String) As Boolean
        ' EndEdit commits any cell still being edited, so the comparisons below see its value.
        DGV.EndEdit()
        For Each R As DataGridViewRow In DGV.Rows
            If R.IsNewRow Then Continue For
            ' Codes match without regard to case, so "ab01" matches a row holding "AB01". Only the
            ' first matching row is changed: a row holding 3, scanned with quantity 1, becomes 4.
            If OC_DbFiledVal_Ret_StrVal(R.Cells("产品编号").Value).ToUpper = Cpbh.ToUpper Then
                R.Cells(SL_ColName).Value = OC_DbFiledVal_Ret_DecimalVal(R.Cells(SL_ColName).Value) + Sl
                If Dj <> "" Then R.Cells(DJ_ColName).Value = CDec(Dj)
                Return True
            End If
        Next
        ' Before adding a row, the first existing row with an empty product code is reused.
        Dim RowIdx As Integer = -1
        For Each R As DataGridViewRow In DGV.Rows
            If R.IsNewRow Then Continue For
            If OC_DbFiledVal_Ret_StrVal(R.Cells("产品编号").Value) = "" Then
                RowIdx = R.Index
                Exit For
            End If
        Next
        If RowIdx = -1 Then
            ' After the insert, the last row is taken. If that is the grid's new-row placeholder,
            ' the row before it is used instead.
            DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
            RowIdx = DGV.Rows.Count - 1
            If DGV.Rows(RowIdx).IsNewRow Then RowIdx -= 1
        End If
        ' When Add_row fails, the row it was given stays as it was and the caller beeps.
        If DGV.YwDjTable.Add_row(DGV, Cpbh, RowIdx, Ywlx, Dwbh) = False Then Return False
        ' The quantity is written after Add_row, so it replaces whatever Add_row put in that cell.
        DGV.Rows(RowIdx).Cells(SL_ColName).Value = Sl
        If Dj <> "" Then DGV.Rows(RowIdx).Cells(DJ_ColName).Value = CDec(Dj)
        Return True
    End Function

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        ' Returns OK because every entry has already been written straight into the grid.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
