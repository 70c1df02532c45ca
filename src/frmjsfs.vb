' Edits the list of settlement methods stored in the 结算方式 table through a grid. Loading reads the
' records in 顺序 order, keeps each stored name in a hidden 原名称 column, and appends blank rows for
' new entries. Saving first rejects duplicate names. It then runs one transaction that deletes,
' inserts or renames records row by row, using the grid position as the new order. Afterwards it
' refreshes the cached 结算方式 values and reloads the grid.
Imports System.Data.OleDb

Public Class frmjsfs
    Sub New()

        ' 此代码供 Windows 窗体设计器使用，请勿更改
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("管理结算方式", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Dt As New DataTable
    Private Sub my_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Load_jsfs_dgv()
    End Sub
    Private Sub Load_jsfs_dgv()
        Dim r As OleDb.OleDbDataReader = Nothing
        Try
            ' 名称 is selected twice so that 原名称 keeps the stored name, which lets the save find the
            ' record after the visible name is edited.
            SqlStr = "select [名称] as [原名称],[名称],[金额] from [结算方式]   order by [顺序] "
            CNmain.RunSql(SqlStr.ToString, r)
            Dt = New DataTable

            With CLass_Dgv
                .T_Add_NO = False
                .T_Dgv = DGV
                .T_Dt = Dt
                .T_SQLreader = r
                .T_RowHeadersVisible = False
                .T_Sumcol_hjcols = {}
                .T_Sumcol_Text = ""
                .OC_SQLreader_fill_DT()
            End With


            Dim dr As DataRow
            ' Twenty blank rows with empty name and zero amount give room for new methods. The
            ' save ignores rows whose original and new names are both empty.
            For i As Integer = 1 To 20
                dr = Dt.Rows.Add
                dr("名称") = ""
                dr("金额") = 0
            Next
            CLass_Dgv.OC_Dt_To_Dgv()
            DGV.Columns("原名称").Visible = False
            DGV.ReadOnly = False
            ' 金额 stays read-only, and the save only ever writes 0 into it, on insert.
            DGV.Columns("金额").ReadOnly = True
            DGV.Columns("名称").Width = 250

        Catch ex As Exception
            MsgBox("读取结算方式出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            ' The reader is closed whether the fill succeeds or fails.
            If Not IsNothing(r) Then r.Close()
        End Try
    End Sub
    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        ' This only sets a Cancel result and does not save pending edits.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        Dim FRM As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "结算方式", "")
        If FRM Is Nothing OrElse FRM.IsDisposed Then Exit Sub
        FRM.ShowDialog()
        FRM.Dispose()
    End Sub
    Private Sub DGV_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        Dim scname As String = DGV.Columns(e.ColumnIndex).Name.ToString
        If scname = "名称" Then
            ' The 现金 row cannot be renamed: any change cancels validation. Other names are
            ' normalised by OC_Str_Rules, and the result is written back to both the editor and
            ' the cell.
            Select Case DGV.CurrentCell.Value
                Case "现金"
                    ''此结算方式是必需要保留的
                    If DGV.CurrentCell.Value <> e.FormattedValue.ToString Then
                        e.Cancel = True
                        MessageBox.Show("此结算方式是必需要保留的，不可以更改！")
                        Exit Sub
                    End If
                Case Else
                    Dim sRuled As String = MyProg.Mdl_公共子程序.OC_Str_Rules(e.FormattedValue.ToString)
                    If DGV.EditingControl IsNot Nothing Then DGV.EditingControl.Text = sRuled
                    DGV.CurrentCell.Value = sRuled
            End Select
        End If
    End Sub
    Private Sub BtnSave_Click(sender As System.Object, e As System.EventArgs) Handles BtnSave.Click
        _Save(True)
    End Sub
    Private Function Check_DGv_RepeatVal() As Boolean
        Dim tfld_name As String = "名称"
        Dim tfld_val As String = ""
        For i As Integer = 0 To DGV.Rows.Count - 1
            tfld_val = DGV.Rows(i).Cells(tfld_name).Value.ToString
            ' Blank names are skipped, so the empty spare rows never count as duplicates.
            If tfld_val = "" Then Continue For
            If MyProg.Mdl_公共子程序.Is_Exist_Dgv_Have_Val(DGV, tfld_name, tfld_val, i) Then
                MsgBox(tfld_val & " 的名称重复了！")
                Return False
            End If
        Next
        Return True
    End Function
    Private Function _Save(ByVal Prompt_Falg As Boolean) As Boolean
        If Not Check_DGv_RepeatVal() Then Return False
        Me.Cursor = Cursors.WaitCursor
        Dim Addval As String
        Dim NewVal As String
        Dim DrO As OleDb.OleDbDataReader = Nothing
        CNmain.BeginTransaction()
        Try
            ' Every record is marked with 顺序 -1 before processing. The delete and update below
            ' match only records still at -1, so a record already renamed in this pass is not
            ' matched again. Records whose row was not handled keep -1.
            CNmain.RunSql("update  [结算方式] set [顺序]=-1")
            For i As Integer = 0 To DGV.Rows.Count - 1
                Addval = DGV.Rows(i).Cells("原名称").Value.ToString
                NewVal = DGV.Rows(i).Cells("名称").Value.ToString.Trim
                ' Original set and name cleared deletes the record. Original blank and name set
                ' inserts it at position i with amount 0. Both set renames and reorders, e.g. row
                ' 3 with 原名称 "a" and 名称 "b" updates "a" to "B" with 顺序 3. Names are stored
                ' uppercased.
                If Not Addval = "" And NewVal = "" Then
                    CNmain.RunSql("delete * from [结算方式] where [名称]='" & Replace(Addval, "'", "''") & "' and [顺序]=-1")
                ElseIf Addval = "" And Not NewVal = "" Then
                    SqlStr = "insert into [结算方式] (顺序,名称,金额) values (" & i & ",'" & Replace(NewVal.ToUpper, "'", "''") & "'," & 0 & ")"
                    CNmain.RunSql(SqlStr.ToString)
                ElseIf Not Addval = "" And Not NewVal = "" Then
                    SqlStr = "update [结算方式] set [名称]='" & Replace(NewVal.ToUpper, "'", "''") & "',[顺序]=" & i
                    SqlStr = SqlStr & " where [名称]='" & Replace(Addval, "'", "''") & "' and [顺序]=-1"
                    CNmain.RunSql(SqlStr.ToString)
                    If Addval.ToUpper = NewVal.ToUpper Then
                    End If
                End If
            Next
            CNmain.Commit()
            If Prompt_Falg Then MsgBox("信息已保存！")
            Mdl_填充.SysVal_read("结算方式")
            Return True
        Catch ex As Exception
            ' Any failing statement undoes the whole save, including the -1 marking.
            CNmain.Rollback()
            MsgBox("保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DrO) Then DrO.Close()
            Me.Cursor = Cursors.Default
            ' Reloading here, after success or failure, makes 原名称 match the database again.
            Load_jsfs_dgv()
        End Try
    End Function

End Class
