''' <summary>
''' Shows a checkbox grid of the names that Fill_scgx loads into cmbgx, and turns the ticked rows
''' into a quoted list, a plain list and an array. Callers set up the grid with Init_Val or
''' Init_Val_Samp_CK and can pre-tick rows with dgvgx_Set_GXName_select. Every public property
''' reruns Get_GX, so each read reflects the checkboxes as they are at that moment.
''' </summary>
Public Class UC_Select_gx
    Dim DjType As String = ""
    Dim Disp_ALL_GX_Flag As Boolean = True
    Public Sub Init_Val(ByVal _DjType As String, ByVal _Disp_ALL_GX_Flag As Boolean)
        DjType = _DjType
        Disp_ALL_GX_Flag = _Disp_ALL_GX_Flag
        dgvgx_Init()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid, then replaces all of its rows with one ticked row holding GXName. This
    ''' relies on DataSource being the DataTable that dgvgx_Init has just assigned.
    ''' </summary>
    Public Sub Init_Val_Samp_CK(ByVal GXName As String)
        dgvgx_Init()
        Dim dt As New DataTable
        Dim dr As DataRow
        dt = DGVgx.DataSource
        dt.Rows.Clear()
        dr = dt.NewRow
        dr.Item("选择") = True
        dr.Item("工序名称") = GXName
        dt.Rows.Add(dr)
    End Sub
    Private Sub dgvgx_Init()

        Fill_scgx(cmbgx, Disp_ALL_GX_Flag)
        Dim dtt As New DataTable
        dtt.Columns.Add("选择", GetType(Boolean))
        dtt.Columns.Add("工序名称", GetType(String))
        Dim drr As DataRow
        ' Each item becomes one unticked row, except the item equal to the combo's current text,
        ' which starts ticked.
        For ii As Integer = 0 To cmbgx.Items.Count - 1
            drr = dtt.NewRow()
            drr.Item("选择") = False
            drr.Item("工序名称") = cmbgx.Items(ii).ToString()
            If cmbgx.Items(ii).ToString = cmbgx.Text Then
                drr.Item("选择") = True
            End If
            dtt.Rows.Add(drr)
        Next

        DGVgx.DataSource = dtt
        DGVgx.Columns("选择").Width = 60
        DGVgx.Columns("选择").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGVgx.Columns("选择").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        DGVgx.Columns("工序名称").Width = 150
        DGVgx.Columns("工序名称").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGVgx.Columns("工序名称").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        ' Only the checkbox column can be edited; the names themselves stay fixed.
        DGVgx.ReadOnly = False
        DGVgx.Columns("选择").ReadOnly = False
        DGVgx.Columns("工序名称").ReadOnly = True
    End Sub

    ''' <summary>
    ''' Clears every tick first, so an empty gx leaves nothing ticked. Matching ignores case, and a
    ''' "所有工序" token ticks every row. For example, "a,B" ticks rows named A and b.
    ''' </summary>
    Function dgvgx_Set_GXName_select(ByVal gx As String) As Boolean
        Try
            For Each r As DataGridViewRow In DGVgx.Rows
                r.Cells("选择").Value = False
            Next
            If gx = "" Then
                Return True
            End If

            Dim GX_Arr() As String = gx.Split(Str_JGF)
            For Each rr As DataGridViewRow In DGVgx.Rows
                For i As Integer = 0 To GX_Arr.GetUpperBound(0)
                    If rr.Cells("工序名称").Value.ToString.ToUpper = GX_Arr(i).ToUpper Or GX_Arr(i) = "所有工序" Then
                        rr.Cells("选择").Value = True
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("选中工序失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The separator used both to split input lists and to join output lists.
    ''' </summary>
    Dim Str_JGF As String = ","
    ''' <summary>
    ''' If rows A and B are ticked, this gives "'A','B'", the array {"'A'","'B'"} with the quotes
    ''' kept, and the save string "A,B". A ticked "所有工序" row replaces anything gathered so far and
    ''' ends the scan.
    ''' </summary>
    Private Sub Get_GX()
        Select_GX_To_Str = ""
        Select_GX_To_save_use_str = ""
        Select_GX_To_Arr = Nothing
        If DGVgx.Rows.Count = 0 Then
            dgvgx_Init()
        End If
        For Each r As DataGridViewRow In DGVgx.Rows
            If r.Cells("选择").Value = True Then
                If r.Cells("工序名称").Value = "所有工序" Then
                    Select_GX_To_Str = "所有工序"
                    Exit For
                End If
                Select_GX_To_Str &= "'" & r.Cells("工序名称").Value & "'" & Str_JGF
            End If
        Next
        ' Removes the separator left after the last quoted name.
        Select_GX_To_Str = Select_GX_To_Str.Trim(Str_JGF)
        ' If nothing is ticked, the result falls back to "所有工序" when such a row exists; otherwise
        ' the array is Nothing and both strings are empty.
        If Select_GX_To_Str = "" Then
            Dim _GX As Boolean = False
            For Each r As DataGridViewRow In DGVgx.Rows
                If r.Cells("工序名称").Value.ToString = "所有工序" Then
                    _GX = True
                End If
            Next
            If _GX = True Then
                Select_GX_To_Str = "所有工序"
                Select_GX_To_Arr = New String() {"所有工序"}
            Else
                Select_GX_To_Arr = Nothing
            End If
        Else
            Select_GX_To_Arr = Select_GX_To_Str.Split(Str_JGF)
        End If
        Select_GX_To_save_use_str = Select_GX_To_Str.Replace("'", "")
    End Sub
    Dim Select_GX_To_save_use_str As String
    Public ReadOnly Property Get_Select_GX_To_Str() As String
        Get
            Get_GX()
            Return Select_GX_To_Str
        End Get
    End Property
    Public ReadOnly Property Get_Select_GX_To_save_use_str() As String
        Get
            Get_GX()
            Return Select_GX_To_save_use_str
        End Get
    End Property
    Dim Select_GX_To_Str As String
    Dim Select_GX_To_Arr As String()
    Public ReadOnly Property Get_Select_GX_To_Arr() As String()
        Get
            Get_GX()
            Return Select_GX_To_Arr
        End Get
    End Property

End Class
