' Shows product rows in a grid with a tick column, lets the user edit only the quantity, and hands
' the ticked rows back through two public arrays. Rows come from one of three loaders. Find_sclwd
' reads a document's detail lines and keeps a hidden copy of each quantity as a ceiling.
' load_cpbh_and_sl looks up given product codes and pairs each with a quantity. load_dt shows a
' caller's table with every tick cleared. Each loader sets up the shared CLass_Dgv helper, which
' adds the row number and tick columns and binds the grid, so a loader must run before the select
' button is used.
Imports System.Text
Imports lanrinia.MyVal
Imports lanrinia.MyProg
Public Class frmselect_dgv_mult_select
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As New StringBuilder
    Dim Dt As New DataTable
    ''' <summary>
    ''' Parallel results filled by BtnSelect_Sp_2_Click: element k of Select_Cpbh and element k of
    ''' Select_SL describe the same ticked row. They stay Nothing until a selection succeeds.
    ''' </summary>
    Public Select_Cpbh() As String = Nothing
    Public Select_SL() As Decimal = Nothing
    ''' <summary>
    ''' Handed unchanged to CLass_Dgv by every loader; both start empty.
    ''' </summary>
    Dim Sumcol_Text = ""
    Dim Sumcol_hjcols() As String = {}
    ''' <summary>
    ''' Doubling single quotes keeps the code and business type inside their SQL string literals.
    ''' Quantity is selected twice so that 原数量 keeps the original amount as an upper limit for
    ''' DGV_CellValidating.
    ''' </summary>
    Sub Find_sclwd(ByVal djbh As String, ByVal ywlx As String)
        DGV.DataSource = Nothing
        Dim Flag_bd As Boolean = False
        Dim SqlStr As String = ""
        SqlStr = "select mx.[产品编号],cp.[产品名称],cp.[规格型号],cp.[类别],cp.[单位],mx.[数量] ,mx.[数量] as [原数量] " _
               & "from [业务单据明细] as mx left join 产品信息 as cp on mx.产品编号=cp.产品编号 " _
               & "where [单据编号]='" & Replace(djbh, "'", "''") & "'" _
               & " and 业务类型='" & Replace(ywlx, "'", "''") & "'"
        Dim SQLreader As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            CNmain.RunSql(SqlStr.ToString, SQLreader)
            Dt = New DataTable
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = SQLreader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_SQLreader_fill_DT()
            ' The tick column is added to the filled table before binding, so 选取 exists for the
            ' loops below.
            CLass_Dgv.T_Add_Select = True
            CLass_Dgv.OC_Dt_Add_Select()
            CLass_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = False
            ' Only 数量 is editable; every other column, including the hidden 原数量, is locked.
            For f As Int32 = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(f).Name
                    Case "数量"
                        DGV.Columns(f).ReadOnly = False
                    Case Else
                        DGV.Columns(f).ReadOnly = True
                End Select
            Next
            Dim cls As New Class_Ywdj_Table
            cls.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            ' Every detail line starts ticked, so by default the whole document is taken.
            For i As Int32 = 0 To DGV.Rows.Count - 1
                DGV.Rows(i).Cells("选取").Value = True
            Next
            DGV.Columns("选取").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("选取").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("原数量").Visible = False

        Catch ex As Exception
            MsgBox("查询失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ' DataSource was cleared at entry, so on failure the grid stays empty and the Finally
            ' block still closes the reader.
            Exit Sub
        Finally
            If Not IsNothing(SQLreader) Then
                SQLreader.Close()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' cpbh and sl are parallel, and sl needs at least as many elements as cpbh. A code not found
    ''' in 产品信息 is skipped along with its quantity. For example, cpbh={"A","B"} and sl={3,5} with B
    ''' missing gives one row: A, quantity 3.
    ''' </summary>
    Sub load_cpbh_and_sl(ByVal cpbh() As String, ByVal sl() As Decimal)
        DGV.DataSource = Nothing
        ' Columns are added to the form-level Dt, matching the names the reader supplies in
        ' Find_sclwd so the grid code below works the same.
        Dt.Columns.Add("产品编号", GetType(String))
        Dt.Columns.Add("产品名称", GetType(String))
        Dt.Columns.Add("规格型号", GetType(String))
        Dt.Columns.Add("类别", GetType(String))
        Dt.Columns.Add("单位", GetType(String))
        Dt.Columns.Add("数量", GetType(Decimal))
        Dim R_New As DataRow
        Dim SQLreader As OleDb.OleDbDataReader = Nothing
        For i As Int32 = 0 To cpbh.GetUpperBound(0)
            Dim Sqlstr As String = "select  [产品编号], [产品名称], [规格型号], [类别], [单位] from 产品信息 where 产品编号='" & Replace(cpbh(i), "'", "''") & "'"
            CNmain.RunSql(Sqlstr.ToString, SQLreader)
            Try
            If SQLreader.HasRows Then
                SQLreader.Read()
                R_New = Dt.NewRow
                R_New("产品编号") = SQLreader("产品编号")
                R_New("产品名称") = SQLreader("产品名称")
                R_New("规格型号") = SQLreader("规格型号")
                R_New("类别") = SQLreader("类别")
                R_New("单位") = SQLreader("单位")
                R_New("数量") = sl(i)
                Dt.Rows.Add(R_New)

            End If
            Finally
                If Not IsNothing(SQLreader) Then
                    SQLreader.Close()
                    SQLreader = Nothing
                End If
            End Try
        Next
        ' No 原数量 column is built here, so quantity edits have no upper limit beyond OC_Max_Val.
        CLass_Dgv.T_Dt = Dt
        CLass_Dgv.T_Dgv = DGV
        CLass_Dgv.T_Sumcol_Text = Sumcol_Text
        CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
        CLass_Dgv.T_Add_NO = True
        CLass_Dgv.T_RowHeadersVisible = True
        CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
        CLass_Dgv.OC_Dt_Add_No()
        CLass_Dgv.T_Add_Select = True
        CLass_Dgv.OC_Dt_Add_Select()
        CLass_Dgv.OC_Dt_To_Dgv()
        DGV.ReadOnly = False
        For f As Int32 = 0 To DGV.Columns.Count - 1
            Select Case DGV.Columns(f).Name
                Case "数量"
                    DGV.Columns(f).ReadOnly = False
                Case Else
                    DGV.Columns(f).ReadOnly = True
            End Select
        Next
        Dim cls As New Class_Ywdj_Table
        cls.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
        For i As Int32 = 0 To DGV.Rows.Count - 1
            DGV.Rows(i).Cells("选取").Value = True
        Next
        DGV.Columns("选取").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGV.Columns("选取").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        If Not IsNothing(SQLreader) Then
            SQLreader.Close()
        End If
    End Sub
    ''' <summary>
    ''' The caller's table itself gets the tick column, moved to position 0, so the caller sees that
    ''' change after the call.
    ''' </summary>
    Sub load_dt(ByVal dt As DataTable)
        DGV.DataSource = Nothing
        Dim Flag_bd As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        Try

            CLass_Dgv.T_Dt = dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.T_Add_Select = True
            CLass_Dgv.OC_Dt_Add_Select()
            dt.Columns("选取").SetOrdinal(0)
            CLass_Dgv.OC_Dt_To_Dgv()
            ' The grid is read-only to typing, yet ticks still change because DGV_CellClick sets
            ' the cell value in code.
            DGV.ReadOnly = True
            For i As Int32 = 0 To DGV.Rows.Count - 1
                DGV.Rows(i).Cells("选取").Value = False '默认全不选
            Next
            DGV.Columns("选取").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("选取").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Catch ex As Exception
            MsgBox("查询失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Only the 数量 column is checked. Cancelling keeps focus in the cell until a valid value is
    ''' entered.
    ''' </summary>
    Private Sub DGV_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        Try
            Dim val_temp As Decimal
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量"
                    Try
                        val_temp = 0
                        ' A blank entry counts as 0. It passes here, but BtnSelect_Sp_2_Click
                        ' later drops the row because it needs a quantity above 0.
                        If e.FormattedValue.ToString = "" Then
                            val_temp = 0
                        ElseIf Not IsNumeric(e.FormattedValue.ToString) Then
                            e.Cancel = True
                            MsgBox("要求录入数字！", MsgBoxStyle.Information)
                            Exit Sub
                        ElseIf CDec(e.FormattedValue.ToString) > OC_Max_Val Then '限制数值大小,否则在退单时过多退单出现溢出
                            MsgBox("您录入的数值过大，请检查！")
                            e.Cancel = True
                            Exit Sub
                        Else
                            val_temp = CDec(e.FormattedValue.ToString)
                            ' Only negatives are rejected, so 0 is accepted despite the message.
                            If val_temp < 0 Then
                                MsgBox("数量要求大于0 ！")
                                e.Cancel = True
                                Exit Sub
                            End If
                            ' The cap applies only to grids loaded by Find_sclwd. With 原数量 10,
                            ' entering 12 is refused and 10 is accepted.
                            If Check_DGV_ColName_Exist_Flag(DGV, "原数量") Then
                                Dim ori_val As Decimal = CDec(DGV.Rows(e.RowIndex).Cells("原数量").Value)
                                If val_temp > ori_val Then
                                    Dim strMsg As String = "不能超出任务单的数量!"
                                    strMsg += vbCrLf & vbCrLf & "任务单数量:"
                                    strMsg += ori_val.ToString(Mdl_全局变量.OC_format_Num).ToString
                                    MessageBox.Show(strMsg)
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' The parsed decimal is written back, so a blank cell is stored as 0
                        ' rather than text.
                        DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = val_temp
                    Catch ex As Exception
                        e.Cancel = True
                        MsgBox("要求录入数字！", MsgBoxStyle.Information)
                    End Try
            End Select
        Catch ex As Exception
            MessageBox.Show("录入任务数失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both result arrays from the grid, starting again at index 0. When 数量 exists a row
    ''' must be ticked, have a code and have a quantity above 0. For example, (A,2,ticked),
    ''' (B,0,ticked) and (C,4,unticked) give Select_Cpbh={"A"} and Select_SL={2}. Without 数量, as
    ''' with load_dt tables, ticked rows with a code are taken and their quantity is 0.
    ''' </summary>
    Private Sub BtnSelect_Sp_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_Sp_2.Click
        Dim flag_sl_exist As Boolean = False
        Dim k As Integer = 0
        Dim s_cpbh As String = ""
        Dim s_sl As Decimal = 0
        flag_sl_exist = Check_DGV_ColName_Exist_Flag(DGV, "数量")
        For i As Integer = 0 To DGV.Rows.Count - 1
            s_cpbh = DGV.Rows(i).Cells("产品编号").Value.ToString
            If flag_sl_exist Then
                s_sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value)
                If s_cpbh <> "" And s_sl > 0 Then
                    If DGV.Rows(i).Cells("选取").Value = True Then
                        ReDim Preserve Select_Cpbh(k)
                        Select_Cpbh(k) = s_cpbh
                        ReDim Preserve Select_SL(k)
                        Select_SL(k) = s_sl
                        k += 1
                    End If
                End If
            Else
                If s_cpbh <> "" Then
                    If DGV.Rows(i).Cells("选取").Value = True Then
                        ReDim Preserve Select_Cpbh(k)
                        Select_Cpbh(k) = s_cpbh
                        ReDim Preserve Select_SL(k)
                        Select_SL(k) = s_sl
                        k += 1
                    End If
                End If
            End If
        Next
        ' When nothing qualifies, the form stays open so the user can correct the selection.
        If k = 0 Then
            MsgBox("请先选择表格中的商品与数量！", MsgBoxStyle.Information)
            Exit Sub
        Else
            ' Setting DialogResult on a modal form closes it and returns OK to the caller, who
            ' then reads the arrays.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub DGV_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellClick
        ' A click anywhere in a tick cell flips it, and the row check skips the header row.
        If e.ColumnIndex = DGV.Columns("选取").Index AndAlso e.RowIndex >= 0 Then
            DGV.Rows(e.RowIndex).Cells("选取").Value = Not DGV.Rows(e.RowIndex).Cells("选取").Value
        End If
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        ' Closing without OK leaves the result arrays as they were.
        Me.Close()
    End Sub
End Class
