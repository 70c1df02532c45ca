''' <summary>
''' Column chart of one numeric column of a grid against a label column, drawn on the form's
''' panel (Mono's chart control can't be used).
''' </summary>
Public Class frmchart
    ''' <summary>
    ''' Labels and Values are parallel, one entry per bar. Disp_Data fills them and every paint
    ''' reads them.
    ''' </summary>
    Dim Labels As New List(Of String)
    Dim Values As New List(Of Decimal)
    Dim Title As String = ""

    ''' <summary>Charts column Ycolname against Xcolname for the first Row_Count rows of Dgv.</summary>
    Public Sub Disp_Data(ByVal Dgv As DataGridView, ByVal ChartTitle As String, ByVal SeriesName As String, ByVal Xcolname As String, ByVal Ycolname As String, ByVal Row_Count As Integer)
        Me.Text = ChartTitle
        Title = ChartTitle & " - " & SeriesName
        Labels.Clear()
        Values.Clear()
        For Each R As DataGridViewRow In Dgv.Rows
            If R.IsNewRow Then Continue For
            ' Stops after Row_Count bars. A Row_Count of 0 or less leaves only the title.
            If Labels.Count >= Row_Count Then Exit For
            Labels.Add(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(R.Cells(Xcolname).Value))
            Values.Add(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(R.Cells(Ycolname).Value))
        Next
        ' Asks for a repaint; the drawing itself happens in PanChart_Paint.
        PanChart.Invalidate()
    End Sub

    Private Sub PanChart_Paint(sender As Object, e As PaintEventArgs) Handles PanChart.Paint
        Dim G As Graphics = e.Graphics
        G.Clear(Color.White)
        Dim Fnt As Font = Me.Font
        G.DrawString(Title, New Font(Fnt.FontFamily, Fnt.Size + 2, FontStyle.Bold), Brushes.Black, 10, 8)
        If Values.Count = 0 Then Exit Sub
        Dim Left As Integer = 60, Top As Integer = 40, Bottom As Integer = PanChart.ClientSize.Height - 40
        Dim Width As Integer = PanChart.ClientSize.Width - Left - 20
        ' The range always includes zero so that bars start from a zero line. Values 5 and 8 give
        ' 0..8, and -3 and 4 give -3..4.
        Dim MaxV As Decimal = Math.Max(0, Values.Max), MinV As Decimal = Math.Min(0, Values.Min)
        ' When every value is zero the range becomes 0..1, which keeps the divisions below from
        ' dividing by zero.
        If MaxV = MinV Then MaxV = MinV + 1
        ' Y0 is the pixel row of zero. With Top 40, Bottom 360 and range -3..4 it is 360 -
        ' 3/7*320, about 222.9.
        Dim Y0 As Single = CSng(Bottom - (0 - MinV) / (MaxV - MinV) * (Bottom - Top))
        G.DrawLine(Pens.Black, Left, Top, Left, Bottom)
        G.DrawLine(Pens.Black, Left, Y0, Left + Width, Y0)
        G.DrawString(MaxV.ToString("0.##"), Fnt, Brushes.Black, 2, Top - 6)
        G.DrawString(MinV.ToString("0.##"), Fnt, Brushes.Black, 2, Bottom - 6)
        ' Each value gets an equal slot. The bar fills the middle 70% of it, with 15% margins on
        ' each side.
        Dim Slot As Single = CSng(Width / Values.Count)
        For i As Integer = 0 To Values.Count - 1
            Dim Y As Single = CSng(Bottom - (Values(i) - MinV) / (MaxV - MinV) * (Bottom - Top))
            Dim X As Single = Left + i * Slot + Slot * 0.15F
            ' The top is the smaller of Y and Y0 and the height is their distance, so negative
            ' bars hang below the zero line.
            G.FillRectangle(Brushes.SteelBlue, X, Math.Min(Y, Y0), Slot * 0.7F, Math.Abs(Y0 - Y))
            G.DrawString(Values(i).ToString("0.##"), Fnt, Brushes.Black, X, Math.Min(Y, Y0) - 14)
            ' Each label wraps inside a box one slot wide and 34 pixels high, placed under the
            ' axis.
            G.DrawString(Labels(i), Fnt, Brushes.Black, New RectangleF(X - Slot * 0.15F, Bottom + 4, Slot, 34))
        Next
    End Sub

    Private Sub PanChart_Resize(sender As Object, e As EventArgs) Handles PanChart.Resize
        ' Every position is worked out from the panel's client size, so a resize needs a full
        ' repaint.
        PanChart.Invalidate()
    End Sub
End Class
