Imports System.Data.OleDb

''' <summary>
''' 录入工资单: one month's pay sheet. A row an employee, a column each wage item (SysVal_GzjsItem);
''' a deducting item is kept negative and an input-only item as entered, so that the month's total
''' is the sum of the counted items, as 查询工资单 adds them up.
''' </summary>
Public Class frmyw_yg_gzd
    ''' <summary>
    ''' Holds the month of the sheet that was loaded or last saved, and is empty for a fresh sheet.
    ''' When it is set, saving passes that month to Ywdj_Del without asking first.
    ''' </summary>
    Private Sou_YearMonth As String = ""
    Private Work_State_str As String = ""

    ''' <summary>
    ''' If the permission check refuses, the form closes and the grid is never built.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        If Check_Qx_Flag Then
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("工资单_查看", True, "") = False Then Me.Close() : Exit Sub
        End If
        DTPny.Value = Today
        Dgv_init()
    End Sub

    ''' <summary>
    ''' 新增 starts an empty sheet of all employees; 查看 shows a saved one read-only.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        ' Any state other than 查看 leaves the grid, the save button and the month picker editable.
        ' Only 新增 loads the employee rows, so other callers rely on Load_Dj to fill them.
        Work_State_str = _Work_State_str
        Dim Edit As Boolean = (Work_State_str <> "查看")
        DGV.ReadOnly = Not Edit
        BtnSave.Enabled = Edit
        DTPny.Enabled = Edit
        If Work_State_str = "新增" Then Fill_Yg()
        Return True
    End Function

    ''' <summary>
    ''' The columns are 工号 and 姓名, then one Decimal column per non-empty item name, then 合计 and 备注.
    ''' An item name that appears twice in SysVal_GzjsItem still gets only one column.
    ''' </summary>
    Private Sub Dgv_init()
        DGV.Columns.Clear()
        DGV.Columns.Add("工号", "工号")
        DGV.Columns.Add("姓名", "姓名")
        DGV.Columns("工号").ReadOnly = True
        DGV.Columns("姓名").ReadOnly = True
        If Not IsNothing(SysVal_GzjsItem) Then
            For Each it As _GzjsItem In SysVal_GzjsItem
                If it.Name = "" OrElse DGV.Columns.Contains(it.Name) Then Continue For
                DGV.Columns.Add(it.Name, it.Name)
                DGV.Columns(it.Name).ValueType = GetType(Decimal)
            Next
        End If
        DGV.Columns.Add("合计", "合计")
        DGV.Columns("合计").ReadOnly = True
        DGV.Columns.Add("备注", "备注")
    End Sub

    ''' <summary>
    ''' Clearing the rows first drops anything typed. Every employee in 员工信息 then gets a row in 工号
    ''' order, so the sheet lists the whole staff.
    ''' </summary>
    Private Sub Fill_Yg()
        DGV.Rows.Clear()
        Dim rd As OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select 工号,姓名 from [员工信息] order by 工号", rd)
            While rd.Read
                DGV.Rows.Add(rd("工号").ToString, rd("姓名").ToString)
            End While
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
        Re_Cmp_HjVal()
    End Sub

    Private Function Item_Mode(ByVal Name As String) As Integer
        For Each it As _GzjsItem In SysVal_GzjsItem
            If it.Name = Name Then Return it.Procmode
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Each row's 合计 is the sum of Procmode times the cell value over all named items. For example,
    ''' cells of 3000 (Procmode 1), 200 (Procmode -1) and 50 (Procmode 0) give 3000 - 200 + 0 =
    ''' 2800. The label shows the sum of every row's 合计.
    ''' </summary>
    Private Sub Re_Cmp_HjVal()
        Dim Zje As Decimal = 0
        For Each r As DataGridViewRow In DGV.Rows
            Dim hj As Decimal = 0
            For Each it As _GzjsItem In SysVal_GzjsItem
                If it.Name = "" Then Continue For
                hj += it.Procmode * OC_DbFiledVal_Ret_DecimalVal(r.Cells(it.Name).Value)
            Next
            r.Cells("合计").Value = hj
            Zje += hj
        Next
        lbhj.Text = "合计金额：" & Zje.ToString(LOA_Str_dj_xsd)
    End Sub

    Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' The rows come from the current employee list, so a stored line whose 工号 has no row is not
    ''' shown. An item with no matching column is skipped, but its 备注 is still written to the row.
    ''' </summary>
    Public Function Load_Dj(ByVal YearMonth As String) As Boolean
        Dim rd As OleDbDataReader = Nothing
        Try
            Fill_Yg()
            CNmain.RunSql("select 单据备注 from [工资单总表] where 年月='" & Replace(YearMonth, "'", "''") & "'", rd)
            If Not rd.Read Then
                MessageBox.Show("没有找到 " & YearMonth & " 的工资单！")
                Return False
            End If
            txtdjbz.Text = rd("单据备注").ToString
            rd.Close()
            rd = Nothing
            CNmain.RunSql("select 工号,项目,金额,备注 from [工资单明细] where 年月='" & Replace(YearMonth, "'", "''") & "'", rd)
            While rd.Read
                For Each r As DataGridViewRow In DGV.Rows
                    If r.Cells("工号").Value.ToString <> rd("工号").ToString Then Continue For
                    If DGV.Columns.Contains(rd("项目").ToString) Then
                        Dim Mode As Integer = Item_Mode(rd("项目").ToString)
                        ' A Procmode -1 item is stored as a negative amount. Flipping the sign
                        ' shows it as positive in the cell, which is what Re_Cmp_HjVal expects
                        ' when it subtracts it.
                        r.Cells(rd("项目").ToString).Value = OC_DbFiledVal_Ret_DecimalVal(rd("金额")) * IIf(Mode = -1, -1, 1)
                    End If
                    r.Cells("备注").Value = rd("备注").ToString
                Next
            End While
            Sou_YearMonth = YearMonth
            ' YearMonth must be in the "yyyy年MM月" form that the save writes. Any other form
            ' throws, and the method returns False.
            DTPny.Value = DateTime.ParseExact(YearMonth, "yyyy年MM月", Nothing)
            Re_Cmp_HjVal()
            Return True
        Catch ex As Exception
            MessageBox.Show("读取工资单出错！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Function

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' EndEdit commits the cell being typed in, so its value is included in the totals and the
        ' records.
        DGV.EndEdit()
        Re_Cmp_HjVal()
        Dim YearMonth As String = DTPny.Value.ToString("yyyy年MM月")
        Dim Gzd() As _DJStruct_GZD = Nothing
        Dim n As Integer = -1, Zje As Decimal = 0
        ' One record is made for each employee and each item with a non-zero cell. For example, a
        ' Procmode -1 cell of 200 is saved as -200. The sheet total Zje is the sum of all 合计
        ' cells.
        For Each r As DataGridViewRow In DGV.Rows
            Zje += OC_DbFiledVal_Ret_DecimalVal(r.Cells("合计").Value)
            For Each it As _GzjsItem In SysVal_GzjsItem
                If it.Name = "" Then Continue For
                Dim Je As Decimal = OC_DbFiledVal_Ret_DecimalVal(r.Cells(it.Name).Value)
                ' Zero cells are not stored, so a row with no amounts leaves no record and its
                ' remark is lost.
                If Je = 0 Then Continue For
                n += 1
                ReDim Preserve Gzd(n)
                Gzd(n).YearMonth = YearMonth
                Gzd(n).Gh = r.Cells("工号").Value.ToString
                Gzd(n).xm = it.Name
                Gzd(n).Je = Je * IIf(it.Procmode = -1, -1, 1)
                Gzd(n).Bz = OC_DbFiledVal_Ret_StrVal(r.Cells("备注").Value)
            Next
        Next
        If n = -1 Then
            MessageBox.Show("您还没有录入工资，不能保存！")
            Exit Sub
        End If
        ' The sheet total, remark and maker are only known once every row has been read, so they
        ' are copied onto each record afterwards.
        For i As Integer = 0 To n
            Gzd(i).Zje = Zje
            Gzd(i).Djbz = txtdjbz.Text
            Gzd(i).Zdr = OC_Curr_Gh
        Next
        CNmain.BeginTransaction()
        Try
            ' An existing sheet is replaced in two cases: a sheet was loaded, or the chosen month
            ' already has a header. Only the second case asks before overwriting.
            If Sou_YearMonth <> "" OrElse Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(CNmain.GetOneData("select 年月 from [工资单总表] where 年月='" & YearMonth & "'")) <> "" Then
                If Sou_YearMonth = "" AndAlso MessageBox.Show(YearMonth & " 的工资单已经存在，要覆盖吗？", "保存", MessageBoxButtons.YesNo) = DialogResult.No Then
                    CNmain.Rollback()
                    Exit Sub
                End If
                ' Ywdj_Del is given the loaded month when there is one and the chosen month
                ' otherwise, inside the same transaction as Ywdj_ADD_GZD.
                If Ywdj_Del({IIf(Sou_YearMonth = "", YearMonth, Sou_YearMonth)}, "工资单", True, False, False) = False Then CNmain.Rollback() : Exit Sub
            End If
            If Ywdj_ADD_GZD(Gzd) = False Then CNmain.Rollback() : Exit Sub
            CNmain.Commit()
            Sou_YearMonth = YearMonth
            MessageBox.Show(YearMonth & " 的工资单已保存。")
        Catch ex As Exception
            CNmain.Rollback()
            MessageBox.Show("保存工资单失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
