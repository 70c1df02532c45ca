' Shows, edits and saves the serial numbers recorded for one product on one sales-out document.
' The form loads existing numbers into the DataTable Dt when it is shown. Typed entries and Excel
' imports are appended to Dt after a duplicate check against the grid. Deletes and edits act on
' the grid itself. Saving de-duplicates the grid's values and hands them to SP.Xlh_Sale_save. A
' missing permission hides the editing controls and leaves a read-only list that can still be
' printed.
Imports lanrinia.MyYgxx
Imports lanrinia.ExcelProc
Imports lanrinia.MyProg

Public Class frminput_xlh

    ''' <summary>
    ''' The document number and product code set by the constructor scope both the load query and
    ''' the save call.
    ''' </summary>
    Private djbh As String = ""  '单据号
    Private spbh As String = ""
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Replaced by a new table on every load, so rows added later always go into the table
    ''' currently bound through CLass_Dgv.
    ''' </summary>
    Private Dt As New DataTable
    Private SP As New Class_SP

    Public Sub New(ByVal _djbh As String, ByVal _spbh As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' Without the serial-number management permission, save, change, clear, delete and the
        ' input panel are hidden, so the form only views and prints.
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_序列号管理", False, "") Then
            Btnsave.Visible = False
            BtnChg.Visible = False
            btncls.Visible = False
            BtnDel.Visible = False
            Paninput.Visible = False
        End If
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        djbh = _djbh
        spbh = _spbh
    End Sub

    ''' <summary>
    ''' Runs from the Shown event, so djbh and spbh are already set by the constructor.
    ''' </summary>
    Private Sub load_dgv()
        Dim thy_reader As OleDb.OleDbDataReader = Nothing
        Dim thy_sql As String
        ' Doubling single quotes keeps a quote inside either code from ending the SQL literal. For
        ' example, A'1 becomes A''1.
        thy_sql = "select 序列号 from 序列号清单 where 单据编号='" & Replace(djbh, "'", "''") & "' and 产品编号='" & Replace(spbh, "'", "''") & "' order by 序列号"
        Try
            CNmain.RunSql(thy_sql, thy_reader)
            Dt = New DataTable
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = thy_reader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = ""
            CLass_Dgv.T_Sumcol_hjcols = New String() {}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            ' This key combines the form and grid names, and the print dialog receives the same
            ' string.
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name '标识列
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_Dt_To_Dgv()
            SP.SP_Read(spbh, False)
            lbcpinfo.Text = SP.Spxx.Cpbh & "，" & SP.Spxx.Cpmc & "，" & SP.Spxx.Ggxh
        Catch ex As Exception
            MessageBox.Show("读取序列号出错!" & vbCrLf & ex.Message)
            ' After a failed read, saving is blocked so a partial or empty list cannot be saved
            ' over the stored numbers.
            Btnsave.Enabled = False
        End Try
    End Sub
   
    Private Sub frminput_xlh_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        load_dgv()
    End Sub

    Private Sub txtxlh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtxlh.KeyDown
        If Not e.KeyCode = Keys.Enter Then Exit Sub
        ' Pressing Enter on an empty box adds nothing.
        If txtxlh.Text = "" Then Exit Sub
        If check_dgv_samp(txtxlh.Text) Then
            MessageBox.Show("当前序列号已在表格中存在!")
            Exit Sub
        End If
        '增加一行
        Dim Rows As DataRow
        Rows = Dt.NewRow
        Rows("序列号") = txtxlh.Text

        Dt.Rows.Add(Rows)
        txtxlh.Text = ""
        ' Renumbers the grid's sequence column after the new row is added.
        CLass_Dgv.OC_Dgv_XH_rewrite()

    End Sub

    '检查是否有相同的序列号
    Private Function check_dgv_samp(ByVal xlh As String) As Boolean
        Dim Row As DataGridViewRow
        ' Duplicates are found by exact, case-sensitive string comparison against the grid's
        ' current cell values.
        For Each Row In DGV.Rows
            If Row.Cells("序列号").Value.ToString = xlh Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        Del_Row()
    End Sub

    Private Sub Del_Row()
        If MessageBox.Show("您确认要删除吗？", "删除提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Dim X As Integer
        Dim Del As Boolean = False
        ' Walks backwards so that RemoveAt does not shift the indexes of rows still to be checked.
        For X = DGV.Rows.Count - 1 To 0 Step -1
            If DGV.Rows.Item(X).Selected Then
                DGV.Rows.RemoveAt(X)
                Del = True
            End If
        Next
        ' When no row is selected, the current row is deleted instead.
        If Not Del Then
            If DGV.CurrentRow IsNot Nothing Then
                DGV.Rows.Remove(DGV.CurrentRow)
                Del = True
            End If
        End If
        If Del Then
            CLass_Dgv.OC_Dgv_XH_rewrite()
            Exit Sub
        End If
        MsgBox("您还没有选中序列号，请点击表格选择", MsgBoxStyle.OkOnly)
    End Sub

    Private Sub BtnChg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnChg.Click
        If DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请先选择")
            Exit Sub
        End If
        Dim _hh As String = DGV.CurrentRow.Cells("序列号").Value.ToString
        Dim NewHh As String = ""
        NewHh = InputBox("请录入新的序列号", "序列号", _hh)
        ' An empty reply, including Cancel on the InputBox, or an unchanged value leaves the cell
        ' as it is.
        If NewHh = "" Then Exit Sub
        If NewHh = _hh Then Exit Sub
        DGV.CurrentRow.Cells("序列号").Value = NewHh
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "序列号清单", "单据:" & djbh & " , 产品:" & spbh)
        If F Is Nothing OrElse F.IsDisposed Then
            Exit Sub
        End If
        ' Export to Excel from the print dialog depends on a separate permission check.
        F.btnoutxls.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("导出供应商", False, "")
        F.ShowDialog()
        F.Dispose()
    End Sub

    Private Sub btnclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnclose.Click
        ' Asks for confirmation only when the list has rows and the form is editable.
        If DGV.Rows.Count > 0 And Btnsave.Visible Then
            If System.Windows.Forms.MessageBox.Show("确认退出吗?", "exit", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Btnsave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btnsave.Click
        If save_xlh() = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Builds a distinct list of the grid's serial numbers and keeps their first-seen order. For
    ''' example, grid values A, B, A give Hhs = {A, B}. Returns the result of SP.Xlh_Sale_save, or
    ''' False on an exception.
    ''' </summary>
    Private Function save_xlh()
        Dim Hhs() As String = Nothing
        Dim GysGrid As DataGridViewRow
        Dim Ji As Integer
        Dim Bn As Boolean
        ' Ji is the index of the last stored entry, so -1 means the list is empty. With -1, the
        ' inner loop runs zero times and Hhs stays Nothing until the first row is added.
        Ji = -1
        Try
            For Each GysGrid In DGV.Rows
                Bn = False
                Dim J As Integer
                For J = 0 To Ji
                    If Hhs(J) = GysGrid.Cells("序列号").Value.ToString Then
                        Bn = True
                        Exit For
                    End If
                Next
                If Not Bn Then
                    Ji += 1
                    ReDim Preserve Hhs(Ji)
                    Hhs(Ji) = GysGrid.Cells("序列号").Value.ToString
                End If
            Next
            Return SP.Xlh_Sale_save(spbh, djbh, Hhs)
        Catch ex As Exception
            MessageBox.Show("保存失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    Private Sub btncls_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btncls.Click
        If MessageBox.Show("确认清空当前表格中的内容吗?", "cls", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        ' Clears the rows and rebinds the same table, so later additions still go into Dt.
        Dt.Rows.Clear()
        DGV.DataSource = Dt
    End Sub

    '导入excel
    Private Function 导入excel_序列号(ByRef Cp_xlh() As String) As Integer
        ' Returns the index of the last serial number read, or -1 on cancel, read failure or no
        ' usable rows. Blank cells in the 序列号 column are skipped. For example, rows X, blank, Y
        ' fill Cp_xlh with {X, Y} and return 1.
        Dim Fi As String
        Dim Fo As Integer = -1
        Dim F As New FrmFrom_Select_file("")

        F.Find_File_Type = "Excel文件|*.xls;*.xlsx"
        F.LBmain.Text = "选择要导入的Excel文件"
        F.LBfile.Text = "Excel文件:"
        F.Text = F.LBmain.Text
        ' Sets the dialog to point at a sample file showing the expected import format.
        F.Look_Find_PathFilename = MyVal.Mdl_全局常量.Con_序列号导入格式范例文件
        If F.ShowDialog <> Windows.Forms.DialogResult.OK Then Return -1

        Fi = F.TxtPath_Filename.Text
        Dim Msg As String = ""
        Dim Bn As Boolean = False

        Dim N_i As Integer = -1
        Try
            Dim DTii As New DataTable
            DTii = ReadExcelToDatatable(Fi)
            If DTii Is Nothing Then Return -1
            If DTii.Rows.Count = 0 Then Return -1
            Dim DR_xlh As DataRow
            For Each DR_xlh In DTii.Rows
                ' The source sheet needs a column named 序列号.
                If OC_DbFiledVal_Ret_StrVal(DR_xlh("序列号")) = "" Then Continue For
                N_i += 1
                ReDim Preserve Cp_xlh(N_i)
                Cp_xlh(N_i) = OC_DbFiledVal_Ret_StrVal(DR_xlh("序列号"))
            Next
            Return N_i
        Catch ex As Exception
            MsgBox("读取导入Excel文件的序列号出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return -1
        End Try

    End Function


    '从excel文件导入
    Private Sub 从excel文件导入ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 从excel文件导入ToolStripMenuItem.Click
        Dim Cp_XLH() As String = Nothing
        Dim Ii As Integer = -1
        Dim I As Integer
        Ii = 导入excel_序列号(Cp_XLH)
        ' A result of -1 covers both a cancelled dialog and a file with no serial numbers.
        If Ii = -1 Then
            MessageBox.Show("没有读取到序列号!")
            Exit Sub
        End If
        '增加一行
        Dim Rows As DataRow
        For I = 0 To Ii
            ' Numbers already in the grid are skipped without a message. Rows added here are not
            ' yet visible to check_dgv_samp, so repeats within the imported file itself can be
            ' added more than once.
            If check_dgv_samp(Cp_XLH(I)) Then Continue For
            Rows = Dt.NewRow
            Rows("序列号") = Cp_XLH(I)
            Dt.Rows.Add(Rows)
        Next
        CLass_Dgv.OC_Dgv_XH_rewrite()
    End Sub

    Private Sub btntool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btntool.Click
        ' The import menu opens at the mouse pointer's screen position.
        ContextMenuStrip1.Show(MousePosition.X, MousePosition.Y)
    End Sub
End Class
