' Shared helper routines for closing dates, a margin ratio, a product search control, grid charts,
' grid row selection, per-document operation history and permission-based hiding of price and
' stock data. Database helpers send SQL built by string concatenation through CNmain, doubling
' single quotes in text values, and close their readers in Finally blocks. Permission helpers ask
' OC_Check_Ygqx about named rights and then hide grid columns, mask text boxes or hide labels.
' Most helpers report failure with a MessageBox and a False or default return rather than
' throwing.
Imports System.Data.OleDb
Imports Newtonsoft.Json.Linq
Imports System.Reflection
Imports Newtonsoft.Json
Imports FastReport
Imports FastReport.Dialog
Imports FastReport.Data
Imports FastReport.Export.Pdf
Imports System.Drawing.Printing
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HSSF.Util
Imports NPOI.XSSF.UserModel
Imports System.Management
Imports System.Data.SqlClient
Imports LitJson
Imports System.Security.Cryptography
Imports lanrinia.MyVal
Imports lanrinia.MyYgxx

Namespace MyProg

Partial Module Mdl_公共子程序
    ''' <summary>
    ''' Returns the newest closing date. When the table is empty or the query fails, Return Nothing
    ''' yields the default DateTime (its minimum value), not OC_Min_Date.
    ''' </summary>
    Public Function Get_Up_Jz_Date() As DateTime
        Dim Dbr As OleDbDataReader = Nothing
        Dim SqlStr As String
        SqlStr = "select top 1 结帐日期  from 结帐表_日期 order by 结帐日期 desc"
        Try
            CNmain.RunSql(SqlStr, Dbr)
            If Not Dbr.HasRows Then
                Return Nothing
            End If
            Dbr.Read()
            Dim T_Date As DateTime = Dbr("结帐日期")
            Return T_Date
        Catch Ex As Exception
            Return Nothing
        Finally
            ' Finally also runs after each Return above, so the reader is closed on every path.
            If Not IsNothing(Dbr) Then Dbr.Close()

        End Try
    End Function
    ''' <summary>
    ''' Finds the closing date in effect for Rq. If a closing record sits exactly one second before
    ''' Rq, that moment is returned. Otherwise the latest closing date strictly earlier than Rq is
    ''' returned, or OC_Min_Date if there is none. For example, with Rq at midnight and a closing
    ''' stored at 23:59:59 the day before, the first query matches.
    ''' </summary>
    Public Function Get_Jz_Date(ByVal Rq As DateTime) As DateTime
        Dim Dbr As OleDbDataReader = Nothing
        Dim SqlStr As String
        Dim Ret_Date As DateTime = OC_Min_Date
        Try
            If Not IsNothing(Dbr) Then Dbr.Close()
            SqlStr = "select * from 结帐表_日期 where 结帐日期= ###" & Rq.AddSeconds(-1).ToString(OC_format_DateTime) & "###"
            CNmain.RunSql(SqlStr, Dbr)
            If Dbr.HasRows Then
                Ret_Date = CDate(Rq.AddSeconds(-1))
                Get_Jz_Date = Ret_Date
                Exit Function
            End If
            ' The first reader is closed before Dbr is reused for the second query, so it is not
            ' left open.
            If Not IsNothing(Dbr) Then Dbr.Close()
            SqlStr = "select * from 结帐表_日期 where 结帐日期< ###" & Rq.ToString(OC_format_DateTime) & "### order by 结帐日期 desc"
            CNmain.RunSql(SqlStr, Dbr)
            If Not Dbr.HasRows Then
                Ret_Date = OC_Min_Date
            Else
                Dbr.Read()
                Ret_Date = Dbr("结帐日期")
            End If
            Get_Jz_Date = Ret_Date
        Catch Ex As Exception
            MessageBox.Show("获取上次结帐日期有误! ")
            Get_Jz_Date = Ret_Date
        Finally
            If Not IsNothing(Dbr) Then Dbr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns Xsml divided by Xsje. When Xsje is zero, it returns the sign of Xsml (0, 1 or -1)
    ''' instead of dividing by zero. Example: 50 over 200 gives 0.25, and -10 over 0 gives -1.
    ''' </summary>
    Public Function Cmp_Mll(ByVal Xsje As Decimal, ByVal Xsml As Decimal) As Decimal
        If Xsje = 0 Then
            If Xsml = 0 Then
                Return 0
            Else
                If Xsml > 0 Then
                    Return 1
                Else
                    Return -1
                End If
            End If

        Else
            Return Xsml / Xsje

        End If
    End Function
    ''' <summary>
    ''' Loads the search control's drop-down lists and supplier control, then shows its PanXLH
    ''' panel.
    ''' </summary>
    Public Sub Fill_Uc_Find_windows_Sp(ByRef uc_find_windows_sp1 As UC_find_windows_sp)
        uc_find_windows_sp1.CmbLb.fill_data("产品类别", False)
        uc_find_windows_sp1.cmbqtsx.fill_data("其它属性", False)
        With uc_find_windows_sp1
            Fill_Pp(.cmbpp)
            Fill_Cd(.cmbcd)
            Fill_Hjh(.Cmbhjh)
            Fill_zjlb(.cmbzjlb)
            .Uc_Gys1.Fill_Val()
            .PanXLH.Visible = True
        End With
    End Sub
    ''' <summary>
    ''' 显示图表
    ''' </summary>
    ''' <param name="dgv">表格</param>
    ''' <param name="ChartTitle">标题</param>
    ''' <param name="Xcolname">X轴数据对应数据表的字段名</param>
    ''' <param name="Ycolname">y轴数据对应数据表的字段名,可以多个</param>
    Public Sub Chart_Disp(ByVal dgv As DataGridView, ByVal ChartTitle As String, ByVal Xcolname As String, ByVal Ycolname() As String, ByVal DgvTotalRow As Integer)
        ' The chart needs a bound grid and at least one counted row. Or evaluates both sides.
        If dgv.DataSource Is Nothing Or DgvTotalRow <= 0 Then
            MessageBox.Show("表格中没有内容，请先统计！")
            Exit Sub
        End If
        Dim Yname As String = ""
        Dim Tmp_Ycol_Names() As String
        ' One empty slot to start; indexNumber stays -1 until a visible column is found.
        ReDim Tmp_Ycol_Names(0)
        Dim indexNumber As Integer = -1
        ' Only Y columns currently visible are offered, so columns hidden earlier, for example by
        ' Set_DGV_YgQx, never reach the chart.
        For ii As Integer = 0 To Ycolname.GetUpperBound(0)
            If dgv.Columns(Ycolname(ii)).Visible = True Then
                indexNumber += 1
                ReDim Preserve Tmp_Ycol_Names(indexNumber)
                Tmp_Ycol_Names(indexNumber) = Ycolname(ii)
            End If
        Next
        If indexNumber < 0 Then
            MessageBox.Show("表格中没有可显示的列！")
            Exit Sub
        End If
        ' With two or more visible candidates the user picks one in a dialog. A single candidate
        ' is used directly, so only one Y column is charted.
        If Tmp_Ycol_Names.GetUpperBound(0) >= 1 Then
            Dim frmselect_chart_colname_dlg As New frmselect_chart_colname(Tmp_Ycol_Names)
            If frmselect_chart_colname_dlg.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            Yname = frmselect_chart_colname_dlg.cmblb.Text
        Else
            Yname = Tmp_Ycol_Names(0)
        End If
        Dim rowIndex As Integer = 0
        Dim inputRowNumber As String = ""
        ' Large grids ask how many leading rows to chart, defaulting to all. A cancelled or
        ' non-numeric answer exits. Example: 120 rows with an answer of 50 charts the first 50; an
        ' answer of 150 is rejected below.
        If DgvTotalRow > 40 Then
            inputRowNumber = InputBox("选择图表显示的表格行数（从第1行起,最大行数到:" & DgvTotalRow & "):", "选择行数", DgvTotalRow)
            If Not IsNumeric(inputRowNumber) Then Exit Sub
            rowIndex = CInt(inputRowNumber)
        Else
            rowIndex = DgvTotalRow
        End If
        If rowIndex > DgvTotalRow Then
            MessageBox.Show("您录入的行数超出了范围！")
            Exit Sub
        End If
        Dim clsFrmChart As New frmchart
        clsFrmChart.Disp_Data(dgv, ChartTitle, Yname, Xcolname, Yname, rowIndex)
        clsFrmChart.ShowDialog()
    End Sub
    ''' <summary>
    ''' 选择一个表格列的若干行，使用表格的选择行(可以多个)，如果表格没有选择行，则取当前行;
    ''' 然后返回选择的行所对应的字段值；
    ''' 如果没有选择行，则返回当前行  ;
    '''  如果选择的字段的值在数组中存在，则不选择行了， （不允许重复）
    ''' </summary>
    ''' <param name="Dgv">选中表格控件</param>
    ''' <param name="Select_Colname">要选择列名</param>
    ''' <param name="Ret_Val">返回选择的字段的值</param>
    ''' <param name="Allow_Repeat_Flag">是否允许选择重复项</param>
    ''' <param name="Allow_Null_Flag">是否允许 选择空值(否则不选择空值行)</param>
    ''' <param name="NoSelctRow_Get_CurRow_Flag">如果没有 选择行(rows.selected),是否使用用当前行（rows.current)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Select_Dgv_Rows(ByRef Dgv As DataGridView, ByVal Select_Colname As String, ByRef Ret_Val() As String, ByVal Allow_Repeat_Flag As Boolean, ByVal Allow_Null_Flag As Boolean, _
                      ByVal NoSelctRow_Get_CurRow_Flag As Boolean, Optional ByVal Select_ALL_Rows_Flag As Boolean = False) As Boolean
        'Ret_Val 返回有效值
        Dim Tmp_val As String
        Dim index As Integer
        Dim Select_Row_Flag As Boolean = False 'True:表格行被 选择(Selected)
        ' Ret_Val starts with one unset slot. The first accepted value reuses slot 0 through ReDim
        ' Preserve.
        ReDim Ret_Val(0)
        index = -1
        Try

            For Each dRow As System.Windows.Forms.DataGridViewRow In Dgv.Rows
                ' And binds tighter than Or, so a row qualifies when all rows are requested or
                ' when it is selected.
                If (Select_ALL_Rows_Flag = True) Or (Select_ALL_Rows_Flag = False) And (dRow.Selected = True) Then
                    Tmp_val = OC_DbFiledVal_Ret_StrVal(dRow.Cells(Select_Colname).Value.ToString)
                    ' A value that is empty after OC_DbFiledVal_Ret_StrVal counts as null.
                    If Allow_Null_Flag = False And Tmp_val = "" Then
                        GoTo nextRow
                    End If
                    If Allow_Repeat_Flag = False Then
                        ' Duplicates are checked only against the values collected so far.
                        Dim check_val As Boolean = Check_arr_samp_strval(Ret_Val, Tmp_val)
                        If check_val = True Then GoTo nextRow
                    End If
                    index += 1
                    ReDim Preserve Ret_Val(index)
                    Ret_Val(index) = Tmp_val
                    Select_Row_Flag = True
                End If
nextRow:
            Next
            ' Select_Row_Flag is set only when a value was kept. If every selected row was skipped
            ' as empty or duplicate, the current row is still tried as a fallback.
            If Select_Row_Flag = False Then
                If NoSelctRow_Get_CurRow_Flag = False Then Return False
                If Dgv.CurrentRow Is Nothing Then Return False
                Tmp_val = OC_DbFiledVal_Ret_StrVal(Dgv.CurrentRow.Cells(Select_Colname).Value.ToString)
                If Allow_Null_Flag = False And Tmp_val = "" Then Return False
                index = 0
                ' The fallback replaces Ret_Val with just the current row's value.
                ReDim Ret_Val(index)
                Ret_Val(index) = Tmp_val
                Return True
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("选择表格行失败！")
            Return False
        End Try
    End Function
#Region "公共单据操作历史"
    ''' <summary>
    ''' 查看一个单据的操作历史
    ''' </summary>
    ''' <param name="ywlx">业务类型:调价单,库存盘点</param>
    ''' <param name="djbh">单号：某个单号</param>
    ''' <remarks></remarks>
    Public Sub Dj_Operation_History_Look(ByVal ywlx As String, ByVal djbh As String)
        Dim Frm_report_dj_operation_history_clsFrm As New frmreport_dj_history(ywlx, djbh)
        Frm_report_dj_operation_history_clsFrm.ShowDialog()
    End Sub
    '新增单据操作历史
    Public Function Dj_Operation_History_Add(ByVal ywlx As String, ByVal djbh As String, ByVal OperationReadme As String, ByVal Djbz As String) As Boolean
        ' OperationReadme:操作事件
        Dim SqlStr As String = ""
        Try
            SqlStr = "insert into 单据操作历史 (业务类型,事件,单据编号,日期,备注,工号) values ('" & Replace(ywlx, "'", "''") & "','" & Replace(OperationReadme, "'", "''") & "','" & Replace(djbh, "'", "''") & "','" & Now.ToString(OC_format_DateTime) & "','" & Replace(Djbz, "'", "''") & "','" & OC_Curr_Gh & "')"
            CNmain.RunSql(SqlStr)
            Return True
        Catch ex As Exception
            MessageBox.Show("保存单据操作历史失败" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    '''  更新单据操作历史，用于暂存单据的更新
    ''' </summary>
    ''' <param name="Sou_ywlx">原单据类型</param>
    ''' <param name="Sou_djbh">原单据编号</param>
    ''' <param name="New_ywlx">正式单据类型</param>
    ''' <param name="New_Djbh">正式单据编号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Dj_Operation_History_Chg(ByVal Sou_ywlx As String, ByVal Sou_djbh As String, ByVal New_ywlx As String, ByVal New_Djbh As String) As Boolean
        Dim SqlStr As String = ""
        Try
            ' Moves every history row of the pending document to the new type and number, and
            ' prefixes each 备注 with a note naming the old number. A second call with the same
            ' source matches nothing, because those rows already carry the new keys.
            SqlStr = "update 单据操作历史 set  业务类型='" & Replace(New_ywlx, "'", "''") & "',单据编号='" & Replace(New_Djbh, "'", "''") & "',备注='【这是待审核单号:" & Replace(Sou_djbh, "'", "''") & "的操作记录】'+备注 where 单据编号='" & Replace(Sou_djbh, "'", "''") & "' and 业务类型='" & Replace(Sou_ywlx, "'", "''") & "'"
            CNmain.RunSql(SqlStr)
            Return True
        Catch ex As Exception
            MessageBox.Show("更新单据操作历史失败" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Runs three independent checks. Without the 查看进货价 right, jhj_col columns are hidden. Without
    ''' 查看商品库存, kc_col columns are hidden. With 禁看所有单价金额, every column whose Name is in the list is
    ''' hidden. A Nothing array skips its check.
    ''' </summary>
    Public Sub Set_DGV_YgQx(ByRef DGV As DataGridView, ByVal jhj_col() As String, ByVal kc_col() As String)
        If Not IsNothing(jhj_col) Then
            If OC_Check_Ygqx("查看进货价", False, "") = False Then
                For i As Integer = 0 To jhj_col.GetUpperBound(0)
                    Try
                        ' The empty Catch lets a column name missing from this grid be skipped
                        ' without stopping the loop.
                        If DGV.Columns(jhj_col(i)).Visible = True Then DGV.Columns(jhj_col(i)).Visible = False
                    Catch ex As Exception

                    End Try
                Next
            End If
        End If
        If Not IsNothing(kc_col) Then
            If OC_Check_Ygqx("查看商品库存", False, "") = False Then
                For i As Integer = 0 To kc_col.GetUpperBound(0)
                    Try
                        If DGV.Columns(kc_col(i)).Visible = True Then DGV.Columns(kc_col(i)).Visible = False
                    Catch ex As Exception

                    End Try
                Next
            End If
        End If
        If OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            For cIndex As Integer = 0 To DGV.ColumnCount - 1
                ' Matching is on the column Name, not the header text. Names repeated in the list
                ' do no harm.
                Select Case DGV.Columns(cIndex).Name
                    Case "单价", "金额", "成本单价", "成本金额", "销售价", "进货价", "采购金额", "合计金额", "销售金额", "上期结存金额", "本期发生金额", "本期收入金额", "本期结存金额", "最后进货价", "折扣", _
                    "折后单价", "税率", _
                    "税后单价", "应付款", "应收款", "总金额", "已付款", _
                    "已收款", "原成本单价", "新成本单价", "新成本金额", "差额", _
                    "盘点前成本金额", "盘点成本金额", "盈亏成本金额", "出库单价", "加工单价", "组装成本", "总金额", "已收款", _
                    "应收款", "欠款上限", "已付款", "应付款", "销售成本", "销售毛利", "毛利率", _
                    "税前金额", "合计税前金额", "不含税单价", "含税单价", "不含税金额", "含税金额", "合计含税金额", "合计不含税金额", "合计成本金额"
                        Try
                            If DGV.Columns(cIndex).Visible = True Then DGV.Columns(cIndex).Visible = False
                        Catch ex As Exception

                        End Try

                End Select
            Next
        End If
    End Sub

    '禁看单价金额时，文本框以*显示并设为只读
    Public Sub Proc_Disa_Look_DjJe_TextBox(ByRef Txt() As TextBox)
        ' Acts only when the 禁看所有单价金额 right is held. Each box is masked with * and made read-only,
        ' so its value can be neither seen nor edited.
        If Txt Is Nothing Then Exit Sub
        If OC_Check_Ygqx("禁看所有单价金额", False, "") = False Then Exit Sub

        For i As Integer = 0 To Txt.GetUpperBound(0)
            Txt(i).PasswordChar = "*"c
            Txt(i).ReadOnly = True
        Next
    End Sub
    '禁看单价金额时，隐藏标签
    Public Sub Proc_Disa_Look_DjJe_Label(ByRef Lb() As Label)
        ' Under the same right, these labels are hidden. A Nothing array is ignored.
        If Lb Is Nothing Then Exit Sub
        If OC_Check_Ygqx("禁看所有单价金额", False, "") = False Then Exit Sub
        For i As Integer = 0 To Lb.GetUpperBound(0)
            Lb(i).Visible = False
        Next
    End Sub
End Module
End Namespace
