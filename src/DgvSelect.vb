Namespace DgvSelect
    ''' <summary>
    ''' Ticking rows of a find window's grid (the 选取 column that Class_SQLRD_DT_DGV adds) and
    ''' narrowing the grid to the ticked rows before a batch operation on them.
    ''' </summary>
    Public Module DgvSelect

        Private Function Has_Select_Col(ByVal DGV As DataGridView) As Boolean
            Return DGV.Columns.Contains("选取")
        End Function

        Private Sub Toggle(ByVal DGV As DataGridView, ByVal Row As DataGridViewRow)
            If Row.IsNewRow Then Exit Sub
            Dim Cell As DataGridViewCell = Row.Cells("选取")
            Dim V As Boolean = Not (OC_DbFiledVal_Ret_StrVal(Cell.Value).ToLower = "true")
            Cell.Value = V
            DGV.InvalidateCell(Cell)
        End Sub

        ''' <summary>A click on a 选取 cell ticks or unticks its row, even in a read-only grid.</summary>
        Public Sub DGV_CellMouseClick(ByVal DGV As DataGridView, ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not Has_Select_Col(DGV) Then Exit Sub
            If e.Button <> MouseButtons.Left OrElse DGV.Columns(e.ColumnIndex).Name <> "选取" Then Exit Sub
            Toggle(DGV, DGV.Rows(e.RowIndex))
            DGV.EndEdit()
        End Sub

        ''' <summary>Space ticks or unticks the selected rows.</summary>
        Public Sub DGV_KeyDown(ByVal DGV As DataGridView, ByVal sender As Object, ByVal e As KeyEventArgs)
            If Not Has_Select_Col(DGV) Then Exit Sub
            If e IsNot Nothing AndAlso e.KeyCode <> Keys.Space Then Exit Sub
            For Each Row As DataGridViewRow In DGV.SelectedRows
                Toggle(DGV, Row)
            Next
            If DGV.SelectedRows.Count = 0 AndAlso DGV.CurrentRow IsNot Nothing Then Toggle(DGV, DGV.CurrentRow)
            If e IsNot Nothing Then e.Handled = True
        End Sub

        ''' <summary>
        ''' Leaves in the grid only the rows to work on: the ticked ones, else the selected ones, and
        ''' never a row without a Key_Col value (such as the total row). Returns False when none is
        ''' chosen or, with Prompt_Flag, when the operator does not confirm.
        ''' </summary>
        Public Function DgvSelect_row_proc(ByVal DGV As DataGridView, ByVal Item_Name As String, ByVal Key_Col As String, ByVal Prompt_Flag As Boolean) As Boolean
            Dim Keep As New List(Of DataGridViewRow)
            If Has_Select_Col(DGV) Then
                For Each Row As DataGridViewRow In DGV.Rows
                    If Not Row.IsNewRow AndAlso OC_DbFiledVal_Ret_StrVal(Row.Cells("选取").Value).ToLower = "true" Then Keep.Add(Row)
                Next
            End If
            If Keep.Count = 0 Then
                For Each Row As DataGridViewRow In DGV.Rows
                    If Not Row.IsNewRow AndAlso Row.Selected Then Keep.Add(Row)
                Next
                If Keep.Count = 0 AndAlso DGV.CurrentRow IsNot Nothing AndAlso Not DGV.CurrentRow.IsNewRow Then Keep.Add(DGV.CurrentRow)
            End If
            Keep.RemoveAll(Function(R) OC_DbFiledVal_Ret_StrVal(R.Cells(Key_Col).Value) = "")
            If Keep.Count = 0 Then
                If Prompt_Flag Then MessageBox.Show("请先选取要操作的" & Item_Name & "！")
                Return False
            End If
            If Prompt_Flag AndAlso MessageBox.Show("共选取了 " & Keep.Count & " 个" & Item_Name & "，要继续操作吗？", "提示", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Return False
            For I As Integer = DGV.Rows.Count - 1 To 0 Step -1
                Dim Row As DataGridViewRow = DGV.Rows(I)
                If Row.IsNewRow OrElse Keep.Contains(Row) Then Continue For
                If TypeOf Row.DataBoundItem Is DataRowView Then CType(Row.DataBoundItem, DataRowView).Delete() Else DGV.Rows.RemoveAt(I)
            Next
            Return True
        End Function
    End Module
End Namespace
