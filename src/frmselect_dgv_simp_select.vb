''' <summary>
''' A modal picker dialog: the constructor stores a caption and a DataTable, and the Shown event
''' hands both the table and the grid to Class_Dgv, which fills the grid, which is then made
''' read-only and single-select. Typing in the filter box hides rows with no matching cell. OK,
''' double-click and Enter all go through Select_Rec, which closes with OK only when a current row
''' exists; close returns Cancel.
''' </summary>
Public Class frmselect_dgv_simp_select
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim DT As New DataTable
    Public Sub New(ByVal _ywlx As String, ByVal _DT As DataTable)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        LBmain.Text = _ywlx
        Me.Text = _ywlx
        DT = _DT
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    Private Sub frmtempsave_select_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dgv_Load()
    End Sub
    Private Sub Dgv_Load()
        Try
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = DT
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            Class_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = True
            DGV.MultiSelect = False
        Catch ex As Exception
            MessageBox.Show("读取临时保存文件失败！" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnok.Click
        Select_Rec()
    End Sub
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Select_Rec()
    End Sub
    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select_Rec()
        End If
    End Sub
    Private Sub Select_Rec()
        ' After any filter change CurrentCell is cleared, so the user must pick a row again before
        ' OK can close the dialog.
        If DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请先选持一行记录！")
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub txtsx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtsx_cpbh.TextChanged
        ' The grid refuses to hide the row holding the current cell, so the current cell is
        ' cleared before any row's visibility changes.
        DGV.CurrentCell = Nothing
        For Each rw As DataGridViewRow In DGV.Rows
            ' Every row is reset to visible first, so empty filter text shows all rows.
            rw.Visible = True
            Dim xx As Boolean = False
            Dim s(DGV.Columns.Count - 1) As String
            For j As Integer = 0 To DGV.Columns.Count - 1
                s(j) = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rw.Cells(j).Value.ToString)
            Next
            If txtsx_cpbh.Text <> "" Then
                For j As Integer = 0 To DGV.Columns.Count - 1
                    ' A row stays visible if any column contains the text, e.g. "A1" matches a
                    ' cell "XA12".
                    If s(j).IndexOf(txtsx_cpbh.Text) >= 0 Then
                        xx = True
                    Else
                        Continue For
                    End If
                Next
                rw.Visible = xx
            End If
        Next
    End Sub
End Class
