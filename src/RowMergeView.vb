''' <summary>
''' A grid whose header can put one caption over several neighbouring columns (AddSpanHeader,
''' painted by Class_DGV_ColHeader_MergeHeader), and whose MergeColumnNames columns show a run of
''' equal values in consecutive rows as one cell.
''' </summary>
Public Class RowMergeView
    Inherits DataGridView

    Private Class Span_Info
        Public Names As New List(Of String)
        Public Text As String
        Public Painter As New Class_DGV_ColHeader_MergeHeader
    End Class

    Private Spans As New List(Of Span_Info)
    Private _MergeColumnNames As New List(Of String)
    Private _MergeColumnHeaderBackColor As Color = SystemColors.Control

    ''' <summary>Names of the columns whose equal values in consecutive rows are shown merged.</summary>
    Public Property MergeColumnNames As List(Of String)
        Get
            Return _MergeColumnNames
        End Get
        Set(ByVal value As List(Of String))
            _MergeColumnNames = If(value, New List(Of String))
        End Set
    End Property

    ''' <summary>Back colour of the spanning header captions.</summary>
    Public Property MergeColumnHeaderBackColor As Color
        Get
            Return _MergeColumnHeaderBackColor
        End Get
        Set(ByVal value As Color)
            _MergeColumnHeaderBackColor = value
        End Set
    End Property

    ''' <summary>Puts Text over ColCount columns starting at ColIndex; the columns keep their own captions below.</summary>
    Public Sub AddSpanHeader(ByVal ColIndex As Integer, ByVal ColCount As Integer, ByVal Text As String)
        Dim S As New Span_Info
        S.Text = Text
        For I As Integer = ColIndex To Math.Min(ColIndex + ColCount, Columns.Count) - 1
            S.Names.Add(Columns(I).Name)
        Next
        If S.Names.Count > 0 Then Spans.Add(S)
        Invalidate()
    End Sub

    Public Sub ClearSpanInfo()
        Spans.Clear()
        Invalidate()
    End Sub

    Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
        MyBase.OnCellPainting(e)
        If e.Handled OrElse e.ColumnIndex < 0 Then Exit Sub
        If e.RowIndex = -1 Then
            Dim Name As String = Columns(e.ColumnIndex).Name
            For Each S As Span_Info In Spans
                If S.Names.Contains(Name) Then
                    ' The callers set the header's height themselves.
                    e.CellStyle.BackColor = _MergeColumnHeaderBackColor
                    S.Painter.MergeHeader(Me, e, S.Names, S.Text, True)
                    Exit For
                End If
            Next
        ElseIf _MergeColumnNames.Contains(Columns(e.ColumnIndex).Name) Then
            Paint_Merged_Cell(e)
        End If
    End Sub

    Private Function Cell_Text(ByVal Row As Integer, ByVal Col As Integer) As String
        Return OC_DbFiledVal_Ret_StrVal(Rows(Row).Cells(Col).Value)
    End Function

    ' Only the first cell of a run shows the value, and only the last draws the bottom line.
    Private Sub Paint_Merged_Cell(ByVal e As DataGridViewCellPaintingEventArgs)
        Dim V As String = Cell_Text(e.RowIndex, e.ColumnIndex)
        Dim Same_Up As Boolean = e.RowIndex > 0 AndAlso Cell_Text(e.RowIndex - 1, e.ColumnIndex) = V
        Dim Same_Down As Boolean = e.RowIndex < Rows.Count - 1 AndAlso Cell_Text(e.RowIndex + 1, e.ColumnIndex) = V
        Dim Sel As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0
        Dim R As Rectangle = e.CellBounds
        Using B As New SolidBrush(If(Sel, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor))
            e.Graphics.FillRectangle(B, R)
        End Using
        Using P As New Pen(GridColor)
            e.Graphics.DrawLine(P, R.Right - 1, R.Top, R.Right - 1, R.Bottom - 1)
            If Not Same_Down Then e.Graphics.DrawLine(P, R.Left, R.Bottom - 1, R.Right - 1, R.Bottom - 1)
        End Using
        If Not Same_Up Then
            Dim Fore As Color = If(Sel, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor)
            TextRenderer.DrawText(e.Graphics, OC_DbFiledVal_Ret_StrVal(e.FormattedValue), e.CellStyle.Font, R, Fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
        End If
        e.Handled = True
    End Sub
End Class
