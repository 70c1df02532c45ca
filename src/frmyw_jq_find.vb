Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx

''' <summary>
''' 借取单查询: finds the documents of the four loan kinds (借入, 借入还回, 借出, 借出还回) and opens,
''' approves, unapproves, voids or picks them.
''' </summary>
Public Class frmyw_jq_find
    ''' <summary>
    ''' Holds the table and grid settings for each search. Every call to Find_sp_hz sets them all
    ''' again before it fills the grid.
    ''' </summary>
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' When this is "单选", the 查看 button and a double click pick the current document instead of
    ''' opening it. Only Set_Window_Work_State changes it.
    ''' </summary>
    Dim Work_State_str As String = ""
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Empty until a pick succeeds. After that it holds exactly one document number, and the dialog
    ''' result is OK.
    ''' </summary>
    Public Select_djbh() As String = New String() {}

    Public Sub New()
        InitializeComponent()
        ' All four loan kinds start checked, so the first search covers every kind.
        chkdjtype_jr.Checked = True
        chkdjtype_jrhh.Checked = True
        chkdjtype_jc.Checked = True
        chkdjtype_jchh.Checked = True
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        ' The picker button stays hidden until Set_Window_Work_State is given "单选".
        BtnSelect_djbh.Visible = False
    End Sub

    ''' <summary>
    ''' Kept for the admin window, which embeds this window; this search has no product filter.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
        End Set
    End Property

    ''' <summary>
    ''' "单选" turns the window into a picker: 选择 (or a double click) returns the chosen number.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' Any state other than "单选" hides the picker button again.
        BtnSelect_djbh.Visible = (Work_State_str = "单选")
        Return True
    End Function

    ''' <summary>
    ''' The checked loan kinds as a quoted SQL list, or "" when none is checked.
    ''' </summary>
    Private Function Checked_Ywlx() As String
        ' With only 借入 and 借出 checked, this returns "'借入','借出'", ready to go inside an SQL in (
        ' ... ).
        Dim L As New List(Of String)
        If chkdjtype_jr.Checked Then L.Add("'借入'")
        If chkdjtype_jrhh.Checked Then L.Add("'借入还回'")
        If chkdjtype_jc.Checked Then L.Add("'借出'")
        If chkdjtype_jchh.Checked Then L.Add("'借出还回'")
        Return String.Join(",", L.ToArray)
    End Function

    Public Sub Find_sp()
        Dim Ywlx As String = Checked_Ywlx()
        ' An empty list would make "in ()", so the search stops here with a message.
        If Ywlx = "" Then
            MsgBox("请至少选择一种借取单类型！")
            Exit Sub
        End If
        ' The date range takes both ends from the two pickers, and between includes both ends.
        Dim Where As String = " where 业务类型 in (" & Ywlx & ") and 日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
        ' The number filter matches any part of the number. Single quotes are doubled so the typed
        ' text stays inside the SQL literal.
        If Txtdjbh.Text <> "" Then Where &= " and 单据编号 like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
        ' Voided documents are left out unless chkzt_ZFDJ is checked.
        If Not chkzt_ZFDJ.Checked Then Where &= " and 作废=false"
        Find_sp_hz("", Where)
    End Sub

    ''' <summary>
    ''' Lists the documents that match Sql_Where (a clause that begins with " where").
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, ByVal Sql_Where As String)
        Dim rd As OleDb.OleDbDataReader = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Rows come sorted by date and then by number. The 单位编号 column is shown under the
            ' header 借取人.
            CNmain.RunSql("select 单据编号,业务类型,日期,单位编号 as 借取人,仓库,合计数量,已审核,作废,单据状态,归还日期,经手人,制单人,单据备注 from 业务单据 " & Sql_Where & " order by 日期,单据编号", rd)
            Dim Dt As New DataTable
            ' Load reads every row from the reader before Finally closes it.
            Dt.Load(rd)
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_Sumcol_Text = "单据编号"
            ' 合计数量 is the only column listed for totalling.
            Class_Dgv.T_Sumcol_hjcols = New String() {"合计数量"}
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' The number column and the sum row are added to the table before OC_Dt_To_Dgv hands
            ' it to the grid.
            Class_Dgv.OC_Dt_Add_No()
            Class_Dgv.OC_DT_Add_SumRow("", "", "", "")
            Class_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = True
        Catch ex As Exception
            MsgBox("查找【借取单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If rd IsNot Nothing Then rd.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Hides the buttons that change documents, for a window opened from a count on the main window.
    ''' </summary>
    Public Sub close_Fun_Btn()
        BtnDjsh.Visible = False
        BtnCxsh.Visible = False
        btndj_zf.Visible = False
        btndj_cxzf.Visible = False
    End Sub

    ''' <summary>
    ''' Number and loan kind of the current row; False when no document row is selected.
    ''' </summary>
    Private Function Cur_Dj(ByRef Djbh As String, ByRef Ywlx As String) As Boolean
        ' This check also covers a grid that has not been searched yet and so has no columns.
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("单据编号") Then
            MsgBox("您还没有选中单据，请点击表格选择单据")
            Return False
        End If
        Djbh = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
        Ywlx = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("业务类型").Value)
        ' A row without both a number and a kind is refused. Every action below relies on that.
        If Djbh = "" Or Ywlx = "" Then
            MsgBox("您还没有选中单据，请点击表格选择单据")
            Return False
        End If
        Return True
    End Function

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        Dim Djbh As String = "", Ywlx As String = ""
        If Not Cur_Dj(Djbh, Ywlx) Then Exit Sub
        Select_djbh = New String() {Djbh}
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' The 查看 button and a double click on the grid share this handler.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click, DGV.DoubleClick
        If Work_State_str = "单选" Then
            BtnSelect_djbh_Click(sender, e)
            Exit Sub
        End If
        Dim Djbh As String = "", Ywlx As String = ""
        If Not Cur_Dj(Djbh, Ywlx) Then Exit Sub
        Ywdj_Look_DJ(Djbh, Ywlx, False, "", False)
    End Sub

    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        Dim Djbh As String = "", Ywlx As String = ""
        If Not Cur_Dj(Djbh, Ywlx) Then Exit Sub
        ' A frmyw_jq is built for the row's own kind and used only for its methods; it is not
        ' shown here. If construction left it disposed, the action stops.
        Dim f As New frmyw_jq(Ywlx, True)
        If f.IsDisposed Then Exit Sub
        ' The list is searched again only when the action succeeds, so a failed action leaves the
        ' grid unchanged.
        If f.DJ_SH(Djbh, True, True, True) Then Find_sp()
        f.Dispose()
    End Sub

    Private Sub BtnCxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        Dim Djbh As String = "", Ywlx As String = ""
        If Not Cur_Dj(Djbh, Ywlx) Then Exit Sub
        Dim f As New frmyw_jq(Ywlx, True)
        If f.IsDisposed Then Exit Sub
        If f.DJ_CxSH(Djbh, True) Then Find_sp()
        f.Dispose()
    End Sub

    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        Dim Djbh As String = "", Ywlx As String = ""
        If Not Cur_Dj(Djbh, Ywlx) Then Exit Sub
        ' Voiding and unvoiding check the same right, built from the kind, for example
        ' "借出_正式单_作废".
        If Not OC_Check_Ygqx(Ywlx & "_正式单_作废", True, "") Then Exit Sub
        ' Only voiding asks for confirmation. Unvoiding goes ahead without asking.
        If MsgBox("您确认要作废单据:" & Djbh & " 吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim f As New frmyw_jq(Ywlx, True)
        If f.IsDisposed Then Exit Sub
        If f.Dj_ZF(Djbh) Then Find_sp()
        f.Dispose()
    End Sub

    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        Dim Djbh As String = "", Ywlx As String = ""
        If Not Cur_Dj(Djbh, Ywlx) Then Exit Sub
        If Not OC_Check_Ygqx(Ywlx & "_正式单_作废", True, "") Then Exit Sub
        Dim f As New frmyw_jq(Ywlx, True)
        If f.IsDisposed Then Exit Sub
        If f.Dj_CXZF(Djbh) Then Find_sp()
        f.Dispose()
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' Prints the grid as it is now shown, under the same key that Find_sp_hz gives
        ' Class_Dgv.T_table_Name.
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "借取单查询", "")
        If f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

End Class
