''' <summary>
''' Shows the line records held in a shared Class_MyInData object as a grid with a tick column, lets
''' the user choose rows, and on save rewrites that object's parallel arrays so they hold only the
''' ticked rows. When the form is shown, DGV_init copies records 0 to IN_Rec_num into DT, and
''' CLass_Dgv fills the grid from it. The tick cells are changed by clicking them, by selecting
''' rows, or by the select-all and invert buttons. Save sets DialogResult to OK only when copying
''' succeeds, and Close sets Cancel.
''' </summary>
Public Class FRMIn_Select_Cp
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim CMyin As Class_MyInData  '出入库

    Dim DT As New DataTable  '填充选择的出入库记录
    Private Select_row_time As Date = Now
    Public Sub New(ByRef _CMyin As Class_MyInData)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' Only the reference is kept, so save_dj writes its filtered records straight into the
        ' caller's object.
        CMyin = _CMyin
        ' 在 InitializeComponent()   调用之后添加任何初始化。

    End Sub

#Region "Load"

    Private Sub FRMIn_Select_Cp_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        DGV_init()
    End Sub

#End Region

#Region "保存"
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If save_dj() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' 保存
    ''' </summary>
    Private Function save_dj() As Boolean
        Try

            ' Starting at -1 makes the first ticked row land at index 0. If nothing is ticked the
            ' count stays -1, and a loop from 0 To -1 reads no records.
            CMyin.IN_Rec_num = -1
            For i = 0 To Me.DGV.Rows.Count - 1
                If Me.DGV.Rows(i).Cells("选取").Value = False Then
                    Continue For
                End If
                CMyin.IN_Rec_num += 1
                ' All eight parallel arrays are grown together to IN_Rec_num + 1 entries, keeping
                ' the earlier entries. For example, ticking rows 0 and 2 of three ends with
                ' IN_Rec_num = 1 and arrays of length 2.
                ReDim Preserve CMyin.IN_spbh(CMyin.IN_Rec_num) : ReDim Preserve CMyin.IN_SL(CMyin.IN_Rec_num) : ReDim Preserve CMyin.IN_DJ(CMyin.IN_Rec_num) : ReDim Preserve CMyin.IN_ZK(CMyin.IN_Rec_num) : ReDim Preserve CMyin.IN_SuiLi(CMyin.IN_Rec_num) : ReDim Preserve CMyin.IN_Sou_Text(CMyin.IN_Rec_num) : ReDim Preserve CMyin.IN_Already_Rksl(CMyin.IN_Rec_num) : ReDim Preserve CMyin.IN_Already_Cksl(CMyin.IN_Rec_num)
                CMyin.IN_spbh(CMyin.IN_Rec_num) = Me.DGV.Rows(i).Cells("产品编号").Value
                CMyin.IN_SL(CMyin.IN_Rec_num) = Me.DGV.Rows(i).Cells("数量").Value
                CMyin.IN_DJ(CMyin.IN_Rec_num) = Me.DGV.Rows(i).Cells("单价").Value
                CMyin.IN_ZK(CMyin.IN_Rec_num) = Me.DGV.Rows(i).Cells("折扣").Value
                CMyin.IN_SuiLi(CMyin.IN_Rec_num) = Me.DGV.Rows(i).Cells("税率").Value
                CMyin.IN_Sou_Text(CMyin.IN_Rec_num) = Me.DGV.Rows(i).Cells("Sou_Text").Value
                CMyin.IN_Already_Rksl(CMyin.IN_Rec_num) = Me.DGV.Rows(i).Cells("Already_Rksl").Value
                CMyin.IN_Already_Cksl(CMyin.IN_Rec_num) = Me.DGV.Rows(i).Cells("Already_Cksl").Value


            Next

            save_dj = True
        Catch ex As Exception
            MessageBox.Show("保存清单失败！" & vbNewLine & ex.Message)
            save_dj = False
        End Try
    End Function

    Private Sub DGV_init()
        DT.Clear()
        ' These column names must match the cell names read in save_dj and in the tick handlers.
        DT.Columns.Add("序号", GetType(Integer)) '排序序号
        DT.Columns.Add("选取", GetType(Boolean))
        DT.Columns.Add("产品编号", GetType(String))
        DT.Columns.Add("数量", GetType(Decimal))
        DT.Columns.Add("单价", GetType(Decimal))
        DT.Columns.Add("折扣", GetType(Decimal))
        DT.Columns.Add("税率", GetType(Decimal))
        DT.Columns.Add("Sou_Text", GetType(String))
        DT.Columns.Add("Already_Rksl", GetType(Decimal))
        DT.Columns.Add("Already_Cksl", GetType(Decimal))

        Dim t As DataRow
        ' Reads indices 0 through IN_Rec_num inclusive, so every array must hold at least
        ' IN_Rec_num + 1 entries.
        For i As Integer = 0 To CMyin.IN_Rec_num
            t = DT.NewRow
            t("序号") = i + 1
            ' Every row starts ticked, so saving without changes keeps all records in their
            ' original order.
            t("选取") = True
            t("产品编号") = CMyin.IN_spbh(i)
            t("数量") = CMyin.IN_SL(i)
            t("单价") = CMyin.IN_DJ(i)
            t("折扣") = CMyin.IN_ZK(i)
            t("税率") = CMyin.IN_SuiLi(i)
            t("Sou_Text") = CMyin.IN_Sou_Text(i)
            t("Already_Rksl") = CMyin.IN_Already_Rksl(i)
            t("Already_Cksl") = CMyin.IN_Already_Cksl(i)


            DT.Rows.Add(t)


        Next

        ' The table, the grid and these settings are assigned to the helper before OC_Dt_To_Dgv is
        ' called.
        CLass_Dgv.T_Dt = DT
        CLass_Dgv.T_Dgv = DGV
        CLass_Dgv.T_Sumcol_Text = ""
        CLass_Dgv.T_Sumcol_hjcols = New String() {}
        CLass_Dgv.T_Add_NO = False
        CLass_Dgv.T_RowHeadersVisible = True
        CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
        CLass_Dgv.OC_Dt_To_Dgv()


        If DGV.Rows.Count > 0 Then DGV.Focus()
        If DGV.Rows.Count > 0 Then
            ' Only record 0 is checked. If it holds -987654321 in a field, that whole column is
            ' hidden for every row.
            If CMyin.IN_SL(0) = -987654321 Then DGV.Columns("数量").Visible = False
            If CMyin.IN_DJ(0) = -987654321 Then DGV.Columns("单价").Visible = False
            If CMyin.IN_ZK(0) = -987654321 Then DGV.Columns("折扣").Visible = False
            If CMyin.IN_SuiLi(0) = -987654321 Then DGV.Columns("税率").Visible = False
            If CMyin.IN_Already_Rksl(0) = -987654321 Then DGV.Columns("Already_Rksl").Visible = False
            If CMyin.IN_Already_Cksl(0) = -987654321 Then DGV.Columns("Already_Cksl").Visible = False
            ' Sou_Text is always hidden but is still carried through to save_dj.
            DGV.Columns("Sou_Text").Visible = False

        End If
    End Sub

    Private Sub DGV_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellClick
        ' Header clicks report index -1, and those clicks are ignored.
        If e.ColumnIndex = -1 OrElse e.RowIndex = -1 Then Exit Sub
        If DGV.Columns(e.ColumnIndex).Name = "选取" Then
            ' An empty tick cell becomes True on its first click; otherwise the click flips its
            ' value.
            If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = True
            Else
                DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If
        End If
    End Sub
    Private Sub DGV_RowStateChanged(sender As Object, e As DataGridViewRowStateChangedEventArgs) Handles DGV.RowStateChanged
        ' Selecting a row ticks it, but deselecting it leaves the tick as it is. A DBNull tick is
        ' set to False instead.
        If e.Row.Index > -1 Then
            If IsDBNull(e.Row.Cells("选取").Value) Then
                e.Row.Cells("选取").Value = False

            Else
                If e.Row.Selected Then
                    e.Row.Cells("选取").Value = True
                    Select_row_time = Now
                Else
                End If
            End If

        End If
    End Sub

    Private Sub btnselect_all_Click(sender As Object, e As EventArgs) Handles btnselect_all.Click
        For i = 0 To Me.DGV.Rows.Count - 1
            Me.DGV.Rows(i).Cells("选取").Value = True
        Next
    End Sub

    Private Sub btnselect_ret_Click(sender As Object, e As EventArgs) Handles btnselect_ret.Click
        For i = 0 To Me.DGV.Rows.Count - 1
            ' Inverts each row's tick, so ticked rows become unticked and the reverse.
            Me.DGV.Rows(i).Cells("选取").Value = Not Me.DGV.Rows(i).Cells("选取").Value
        Next
    End Sub
#End Region

End Class
