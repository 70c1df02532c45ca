' Searches receipt and advance-receipt documents ("收款单" and "预收款单") in [收付款单] and shows them in
' DGV. Load fills the filter controls. Find_sp builds one SQL string from those filters, runs it
' through CNmain and hands the reader to CLass_Dgv, which fills the table, adds a sum row and
' binds the grid. CLass_Dgv stays a form field, so later header clicks sort through the object the
' last search set up. Opening a row, printing and employee selection all read the current grid or
' filter state.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Public Class frmyw_skd_find
    ''' <summary>
    ''' Reused by every search. Find_sp resets each T_ setting before filling, and
    ''' DGV_ColumnHeaderMouseClick passes header clicks to this same instance.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As New Text.StringBuilder

    Dim Dt As New DataTable

    Public Sub New()
        Me.InitializeComponent()
        ' If the "销售收款_查看" check fails, Close is called and the rest of the constructor is
        ' skipped.
        If Not OC_Check_Ygqx("销售收款_查看", True, "") Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()

        Uc_kh1.Fill_Val()
        Txtdjbh.Text = ""

        Fill_JSFS(Me.cmbjsfs, "收款单", True)

        cmbjsr.Fill_Val(SysVal_Yginfo, False)

    End Sub


    Private Sub BtnSelect_yggh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_yggh.Click
        cmbjsr.SetGh(Select_gh(cmbjsr.GetGh))
    End Sub

    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        ' The key Me.Name & "." & DGV.Name is the same string Find_sp gives
        ' CLass_Dgv.T_table_Name, so printing and the grid share one per-grid key.
        Dim frmprndgv As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "收款单", "")
        If frmprndgv Is Nothing OrElse frmprndgv.IsDisposed Then Exit Sub
        frmprndgv.ShowDialog()
        frmprndgv.Dispose()
    End Sub

    Private Sub BtnFind_Click_1(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub
    ''' <summary>
    ''' Every filter that is left empty is simply left out of the WHERE clause, so with no filters
    ''' set only the date range and the fixed document-type list apply. Results are sorted by
    ''' document number before the sum row is added.
    ''' </summary>
    Sub Find_sp()
        Dim Sumcol_Text As String = "结算方式"
        Dim Sumcol_hjcols() As String = {"结算金额"}

        Dim sumstring As String = ""
        Dim SQLreader As OleDb.OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Dim timer As String = ""
        Try

            ' A fresh builder on each search, so no clause from an earlier search can carry over.
            SqlStr = New System.Text.StringBuilder
            SqlStr.Append("select 业务类型,单据编号,日期, kh.客户 as 单位名称,结算方式,结算金额,经手人,机器编号,单据备注 ")
            SqlStr.Append(" from   [收付款单] dj left join [客户信息]  kh on dj.单位类型_单位编号=kh.客户编号")
            ' BETWEEN includes both ends. Both dates are written with OC_format_DateTime between
            ' the ### delimiters.
            SqlStr.Append(" where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###")
            If cmbjsr.GetGh <> "" Then
                ' Single quotes in the value are doubled before it goes into the literal; for
                ' example a'b becomes a''b.
                SqlStr.Append(" and  [经手人]='" & cmbjsr.GetGh.Replace("'", "''") & "'")
            End If
            If Txtdjbh.Text <> "" Then
                ' The typed number is matched anywhere inside 单据编号, so "12" finds any number that
                ' contains 12.
                SqlStr.Append(" and [单据编号] like '%").Append(Txtdjbh.Text.Replace("'", "''")).Append("%'")
            End If
            If Uc_kh1.Getmc <> "" Then
                SqlStr.Append(" and [客户]='").Append(Uc_kh1.Getmc.Replace("'", "''")).Append("'")
            End If

            ' Both an empty box and the "所有结算方式" entry mean no filter on settlement method.
            If cmbjsfs.Text <> "" And cmbjsfs.Text <> "所有结算方式" Then
                SqlStr.Append(" and [结算方式] = '").Append(cmbjsfs.Text.Replace("'", "''")).Append("'")
            End If
            ' Added on every search, so other document types in [收付款单] never appear here.
            SqlStr.Append(" and [业务类型] in  ('收款单','预收款单')")
            SqlStr.Append(" order by [单据编号]")
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, SQLreader)
            ' Order matters: the reader and the settings must be set before the fill, the sum row
            ' is added to the filled table, and only then is the table pushed to DGV.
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
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()
        Catch ex As Exception
            MsgBox("查找收款单出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            ' Runs on success and on error, so the reader is closed and the cursor and progress
            ' prompt are reset either way.
            If Not IsNothing(SQLreader) Then SQLreader.Close()
            Cursor = Cursors.Default

            Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub Check_Qx()
        Set_DGV_YgQx(Me.DGV, Nothing, Nothing)

    End Sub


    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click

        Dim frmDgvMenu As New frmDgvMenu(Me, Me.DGV, "", Nothing, Nothing)

        frmDgvMenu.Left = System.Windows.Forms.Control.MousePosition.X
        frmDgvMenu.Top = System.Windows.Forms.Control.MousePosition.Y

        frmDgvMenu.ShowDialog()

        frmDgvMenu.Dispose()
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub


    ''' <summary>
    ''' Both the button and a double-click on the grid open the current row. The row's own 业务类型 is
    ''' passed because the results mix two document types.
    ''' </summary>
    Private Sub btnlook_Click(sender As System.Object, e As System.EventArgs) Handles btnlook.Click, DGV.DoubleClick
        Dim DJbh As String = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            DJbh = DGV.CurrentRow.Cells("单据编号").Value.ToString

            Dim YWLX As String = DGV.CurrentRow.Cells("业务类型").Value.ToString
            Ywdj_Look_DJ(DJbh, YWLX, False, "", False)

        End If

    End Sub


End Class
