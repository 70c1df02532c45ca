''' <summary>
''' Paints a two-level column header in a DataGridView: the columns named in colNameCollection share
''' one group caption across the top half of the header row, and each keeps its own caption in the
''' bottom half. MergeHeader is called for each cell from the grid's CellPainting handler, and on
''' the first header paint it doubles the header height, tracked through the caller's isEnLarged
''' flag. For each header cell in the group it recomputes the whole group rectangle from the current
''' cell into the four fields, redraws the group caption and borders and then its own lower caption,
''' and marks the event handled so the default header is not painted over it.
''' </summary>
Public Class Class_DGV_ColHeader_MergeHeader

    ''' <summary>
    ''' These four fields are recomputed on every call, so nothing in them carries over from one
    ''' paint to the next.
    ''' </summary>
    Dim cTop As Integer '-列标题的顶部坐标
    Dim cLeft As Integer   '-第一个合并列的边缘的坐标
    Dim cWidth As Integer   '--第一个合并列标题的宽度, in pixels
    Dim cHeight As Integer '--每个列标题的总高度值/2

    
    Public Sub MergeHeader(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs, ByVal colNameCollection As List(Of String), ByVal headerText As String, ByRef isEnLarged As Boolean)
        '--为真，如果列不存在为空
        If e.RowIndex = -1 Then
            Dim dgv = CType(sender, DataGridView)
            If e.ColumnIndex < 0 Then Exit Sub
            'colNameCollection中包含的列的名称的集合，成为合并的一部分'
            Dim colName As String = dgv.Columns(e.ColumnIndex).Name
            Dim dispRect As Rectangle            '--'定义要出现的合并列标题的可分配区域RECT结构'
            '--获取标题行的高度的2倍。所有标题现在将在第二行完成
            If Not isEnLarged Then
                ' The height can only be set by code while auto-sizing is off; the ByRef flag lets
                ' the caller keep the state so the height is doubled once, not on every paint.
                dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                dgv.ColumnHeadersHeight = e.CellBounds.Height * 2
                isEnLarged = True
            End If

            '--画合并标题 
            If colNameCollection.Contains(colName) Then
                Dim groupIndex As Integer = colNameCollection.IndexOf(colName)
                '--画合并标题中的标头。每次绘制时按当前单元格计算位置和宽度
                cTop = e.CellBounds.Top
                cLeft = e.CellBounds.Left
                cWidth = e.CellBounds.Width
                ' Half the cell height, rounded to an integer; the group caption takes the top
                ' half.
                cHeight = e.CellBounds.Height / 2

                '--计算并找到要合并所有列的宽度。该索引的列是加入作为合并标题的第二个和后续应该应该跳过的
                ' 当前列不重复累加
                For Each cName As String In colNameCollection
                    ' Example: for group [A,B,C] with widths 50,60,70, painting B whose cell
                    ' starts at x=150 gives cWidth=60+50+70=180 and cLeft=150-50=100, a span of
                    ' 100 to 280. This equals the group only when the listed columns are visible,
                    ' adjacent and displayed in list order.
                    If cName.Equals(colName) = False Then
                        cWidth = cWidth + dgv.Columns(cName).Width
                        If colNameCollection.IndexOf(cName) < groupIndex Then cLeft = cLeft - dgv.Columns(cName).Width
                    End If
                Next
                dispRect = New Rectangle(cLeft, cTop, cWidth, cHeight)

                '--擦掉旧列的标题，画一个整体标题
                Using backColorBrush As Brush = New SolidBrush(e.CellStyle.BackColor)
                    e.Graphics.FillRectangle(backColorBrush, dispRect)
                End Using

                '-绘制合并的标题部分
                Using borderPen As New Pen(dgv.GridColor)
                    '--画顶部边缘线程
                    e.Graphics.DrawLine(borderPen, cLeft, cTop, cLeft + cWidth, cTop)

                    '-绘制子列的棱角线的厚度和高度的一半
                    Using interiorPen As New Pen(Color.WhiteSmoke)
                        e.Graphics.DrawLine(interiorPen, cLeft, cTop + 1, cLeft + cWidth, cTop + 1)    '--内顶部线程线条，替代使用更亮的颜色  
                        e.Graphics.DrawLine(interiorPen, cLeft, cTop + 3, cLeft, cTop + cHeight - 2)    '--从合并的上半部分画侧线
                    End Using
                    e.Graphics.DrawLine(borderPen, cLeft, cTop + cHeight - 1, cLeft + cWidth, cTop + cHeight - 1)  '-画上底部线 
                    e.Graphics.DrawLine(borderPen, cLeft + cWidth - 1, cTop, cLeft + cWidth - 1, cTop + cHeight)    '--画右侧线
                End Using

                '--现在写入合并列的标题
                Dim strWidth As Integer = headerText.Length * e.CellStyle.Font.SizeInPoints
                Dim formatWidth As Integer = (cWidth - strWidth) / 2
                Dim xPosition As Integer = formatWidth + cLeft
                Using foreColorBrush As Brush = New SolidBrush(e.CellStyle.ForeColor)
                    e.Graphics.DrawString(headerText, e.CellStyle.Font, foreColorBrush, New PointF(xPosition, cTop + 3))
                End Using

                '--> 画第二个和后续的列标题
                '标题高度是，第一个的一半
                Dim ctopforSecheader As Integer = e.CellBounds.Height / 2
                Using backColorBrush As Brush = New SolidBrush(e.CellStyle.BackColor)
                    '--清除旧的列标题项
                    e.Graphics.FillRectangle(backColorBrush, New Rectangle(e.CellBounds.X, e.CellBounds.Y + ctopforSecheader, e.CellBounds.Width - 1, e.CellBounds.Height / 2 - 1))
                End Using

                '-具有较低的一半，重画下部分线条 
                Using borderPen As New Pen(dgv.GridColor)

                    Using interiorPen As New Pen(Color.WhiteSmoke)
                        e.Graphics.DrawLine(interiorPen, cLeft, cTop + 3 + ctopforSecheader, cLeft, cTop + cHeight - 2 + ctopforSecheader)      '--画侧线
                    End Using

                    e.Graphics.DrawLine(borderPen, cLeft, cTop + cHeight - 1 + ctopforSecheader, cLeft + cWidth, cTop + cHeight - 1 + ctopforSecheader)  '-画底线 
                    e.Graphics.DrawLine(borderPen, e.CellBounds.X + e.CellBounds.Width - 1, e.CellBounds.Top + ctopforSecheader, e.CellBounds.X + e.CellBounds.Width - 1, e.CellBounds.Top + e.CellBounds.Height + ctopforSecheader) '--画旁线 
                End Using

                ' Same estimate as for the group caption, but centred within this cell's own
                ' width.
                Dim strWidthforSecheader As Integer = dgv.Columns(e.ColumnIndex).HeaderText.Length * e.CellStyle.Font.SizeInPoints
                Dim formatWidthforSecheader As Integer = (e.CellBounds.Width - strWidthforSecheader) / 2
                Using foreColorBrush As Brush = New SolidBrush(e.CellStyle.ForeColor)
                    e.Graphics.DrawString(dgv.Columns(e.ColumnIndex).HeaderText, e.CellStyle.Font, foreColorBrush, New PointF(e.CellBounds.X + formatWidthforSecheader, cTop + 5 + ctopforSecheader))
                End Using

                '--> 将画了的单元格不在绘制'
                e.Handled = True
            End If
        End If
    End Sub

   
End Class
