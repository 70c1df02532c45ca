' Shows the rows of the [发票类型] table in an editable grid and writes the whole list back on save.
' Loading reads the table through CNmain into Dt via CLass_Dgv and appends blank rows for new
' entries. Cell validation cleans names through OC_Str_Rules and limits 自动填充税率 to numbers from 0
' to OC_Max_Val. Saving rejects duplicate names, then deletes and reinserts every non-blank row in
' one transaction, and reloads the grid afterwards.
Imports lanrinia.Class_SQLRD_DT_DGV
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.Mdl_填充
Imports lanrinia.MyVal.Mdl_全局常量
Imports lanrinia.Mdl_数据库相关

Public Class frmfplx
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Dt As New DataTable

    Public Sub New()
        '除非DES有要求，否则不能改变调用顺序
        InitializeComponent()

        ' When OC_Check_Ygqx returns False, the form is closed from inside its constructor.
        If OC_Check_Ygqx("管理客户供应商的辅助信息", True, "") = False Then Me.Close() : Exit Sub

    End Sub

    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Load_jsfs_dgv()
    End Sub

    Private Sub Load_jsfs_dgv()
        Dim Sqlreader As OleDb.OleDbDataReader = Nothing
        Try
            ' 名称 is selected twice so the hidden 原名称 keeps the loaded value while 名称 is edited.
            ' Ordering by 顺序 matches the order that _Save writes from grid row positions.
            SqlStr = "select [名称] as [原名称],[名称],自动填充税率 from [发票类型]   order by [顺序] "
            CNmain.RunSql(SqlStr.ToString, Sqlreader)
            ' A fresh DataTable on each call keeps the reload after a save from appending to the
            ' old rows.
            Dt = New DataTable

            With CLass_Dgv
                .T_Add_NO = False
                .T_Dgv = DGV
                .T_Dt = Dt
                .T_SQLreader = Sqlreader
                .T_RowHeadersVisible = False
                .T_Sumcol_hjcols = {}
                .T_Sumcol_Text = ""
                .OC_SQLreader_fill_DT()
            End With

            Dim dr As DataRow

            Dim I As Integer = 1
            For I = I To 20
                dr = Dt.Rows.Add
                dr("名称") = ""
                dr("自动填充税率") = 0
            Next

            CLass_Dgv.OC_Dt_To_Dgv()

            DGV.Columns("原名称").Visible = False

            DGV.ReadOnly = False

            DGV.Columns("名称").Width = 250
            DGV.Columns("自动填充税率").Width = 120
        Catch ex As Exception
            MsgBox("读取发票类型出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(Sqlreader) = False Then
                Sqlreader.Close()
            End If
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim Fm As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "发票类型", "")
        If IsNothing(Fm) = True OrElse Fm.IsDisposed = True Then Exit Sub

        Fm.ShowDialog()
        Fm.Dispose()
    End Sub

    Private Sub DGV_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating

        Dim colname As String = DGV.Columns.Item(e.ColumnIndex).Name.ToString()

        Select Case colname
            Case "名称"
                ' The name cell is overwritten with the OC_Str_Rules result of what was typed.
                DGV.CurrentCell.Value = OC_Str_Rules(e.FormattedValue.ToString)
            Case "自动填充税率"
                Try
                    If IsNumeric(e.FormattedValue.ToString) = False Then
                        e.Cancel = True
                        MsgBox("要求录入数字！", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    ' The checks run in this order: not numeric, above OC_Max_Val, below 0. For
                    ' example, "-1" passes IsNumeric and is then rejected here at the "< 0" test.
                    ' Setting e.Cancel keeps the user in the cell.
                    If CDec(e.FormattedValue.ToString) > OC_Max_Val Then
                        MsgBox("您录入的数值过大，请检查！")
                        e.Cancel = True
                        Exit Sub
                    End If
                    If CDec(e.FormattedValue.ToString) < 0 Then
                        MsgBox("不能小于0，请检查！")
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' The accepted text is stored back as a Decimal.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CDec((e.FormattedValue.ToString))

                Catch ex As Exception
                    ' This catches conversions that IsNumeric let through but CDec could not
                    ' complete.
                    e.Cancel = True
                    MsgBox("要求录入数字！", MsgBoxStyle.Information)
                End Try
            Case Else
        End Select

    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Call _Save(True)
    End Sub


    Private Function Check_DGv_RepeatVal() As Boolean

        Dim ColNam As String = "名称"

        Dim Stval As String = ""


        For I = 0 To DGV.Rows.Count - 1
            Stval = DGV.Rows(I).Cells(ColNam).Value.ToString
            If Stval = "" Then
                Continue For
            End If

            If Is_Exist_Dgv_Have_Val(DGV, ColNam, Stval, I) = True Then
                MsgBox(Stval + " 的名称重复了！")
                Return False
            End If
        Next

        Return True
    End Function


    Private Function _Save(Prompt_Falg As Boolean) As Boolean
        If Check_DGv_RepeatVal() = False Then Return False
        Me.Cursor = Cursors.WaitCursor
        CNmain.BeginTransaction()
        Dim Sqlreader As OleDb.OleDbDataReader = Nothing
        Dim I As Integer
        Dim Cval As String
        Dim d As Decimal
        Try
            ' The table is emptied and rebuilt inside the transaction begun above. Any failure
            ' rolls back to the previous contents.
            CNmain.RunSql("delete * from  [发票类型] ")

            For I = 0 To DGV.Rows.Count - 1

                Cval = DGV.Rows(I).Cells("名称").Value.ToString.Trim
                If Cval = "" Then Continue For

                d = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("自动填充税率").Value.ToString.Trim)
                ' 顺序 is the grid row index, so skipped blank rows leave gaps. Names are
                ' upper-cased and single quotes are doubled. For example, row 3 "ab'c" with rate 6
                ' gives values (3,'AB''C',6).
                SqlStr = "insert into [发票类型] (顺序,名称,自动填充税率) values (" & I & ",'" & Cval.ToUpper.Replace("'", "''") & "'," & d & ")"
                CNmain.RunSql(SqlStr.ToString)
            Next I
            CNmain.Commit()
            If Prompt_Falg = True Then MsgBox("信息已保存！")
            ' SysVal_read is called with "发票类型" only after the commit succeeds.
            SysVal_read("发票类型")

            Return True
        Catch ex As Exception
            CNmain.Rollback()
            MsgBox("保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Sqlreader) = False Then
                Sqlreader.Close()
            End If
            Me.Cursor = Cursors.Default

            ' The reload runs on success and on failure alike. The grid is therefore replaced by
            ' what the table holds, and edits that were not saved are discarded.
            Call Load_jsfs_dgv()

        End Try
    End Function
End Class
