Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx

''' <summary>
''' 产品生产流程查询: finds production route sheets (生产流程表) by date, number and product, and
''' opens, approves or picks them, or shows their progress.
''' </summary>
Public Class frmyw_sclcb_find
    ''' <summary>
    ''' A single grid helper is reused for every search.
    ''' </summary>
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' This is only stored and returned through the property below; nothing in this class reads it
    ''' otherwise.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Holds the picked sheet number for the caller in 单选 mode. It stays an empty array until a
    ''' pick is made.
    ''' </summary>
    Public Select_djbh() As String = New String() {}

    Public Sub New()
        InitializeComponent()
        ' Without the view permission, Close is called from the constructor and the date defaults
        ' are not set.
        If Not OC_Check_Ygqx("生产流程表_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If
        ' The pick button starts hidden and appears only after Set_Window_Work_State("单选").
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        BtnSelect_djbh.Visible = False
    End Sub

    ''' <summary>
    ''' Kept for the admin window, which embeds this window; this search has no product filter panel.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
        End Set
    End Property

    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' Only 单选 shows the pick button; any other mode hides it. The function always returns
        ' True.
        BtnSelect_djbh.Visible = (Work_State_str = "单选")
        Return True
    End Function

    ''' <summary>
    ''' Builds the filter from the date range, then adds a partial number match, an exact product
    ''' match and a rule that hides voided sheets unless the checkbox is ticked. For example, typing
    ''' 12 in Txtdjbh adds 单据编号 like '%12%'.
    ''' </summary>
    Public Sub Find_sp()
        Dim Where As String = " where 业务类型='生产流程表' and 日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
        If Txtdjbh.Text <> "" Then Where &= " and 单据编号 like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
        If txtcpbh.Text <> "" Then Where &= " and 单位编号='" & txtcpbh.Text.Replace("'", "''") & "'"
        If Not chkzt_ZFDJ.Checked Then Where &= " and 作废=false"
        Find_sp_hz("", Where)
    End Sub

    ''' <summary>
    ''' Lists the sheets that match Sql_Where (a clause on 业务单据 that begins with " where").
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, ByVal Sql_Where As String)
        Dim rd As OleDb.OleDbDataReader = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Sql_Where filters ids in a subquery on plain 业务单据, so its column names need no
            ' alias. The left join still lists sheets whose product has no row in 产品信息, with empty
            ' name and model.
            CNmain.RunSql("select dj.单据编号,dj.日期,dj.单位编号 as 产品编号,cp.产品名称,cp.规格型号,dj.合计数量 as 生产数量,dj.交货日期,dj.生产任务单_单据编号,dj.已审核,dj.作废,dj.单据状态,dj.经手人,dj.制单人,dj.单据备注 from 业务单据 dj left join 产品信息 cp on dj.单位编号=cp.产品编号 where dj.id in (select id from 业务单据 " & Sql_Where & ") order by dj.日期,dj.单据编号", rd)
            Dim Dt As New DataTable
            Dt.Load(rd)
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_Sumcol_Text = "单据编号"
            Class_Dgv.T_Sumcol_hjcols = New String() {"生产数量"}
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Order matters: numbering is added first, then a total row that sums 生产数量 with its
            ' label in the 单据编号 column, and only then is the table shown.
            Class_Dgv.OC_Dt_Add_No()
            Class_Dgv.OC_DT_Add_SumRow("", "", "", "")
            Class_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = True
        Catch ex As Exception
            MsgBox("查找【生产流程表】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed and the cursor restored even when the query fails.
            If rd IsNot Nothing Then rd.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Hides the approve and cancel-approval buttons for callers that should only browse.
    ''' </summary>
    Public Sub close_Fun_Btn()
        BtnDjsh.Visible = False
        BtnCxsh.Visible = False
    End Sub

    Private Function Cur_Djbh() As String
        ' Returns "" when no row is current or no search has loaded the 单据编号 column yet.
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("单据编号") Then Return ""
        Return OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
    End Function

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        If Cur_Djbh() = "" Then MsgBox("您还没有选中单据，请点击表格选择单据") : Exit Sub
        ' Returns a one-element array to the caller, which reads Select_djbh after the dialog
        ' reports OK.
        Select_djbh = New String() {Cur_Djbh()}
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click, DGV.DoubleClick
        ' In 单选 mode, a double-click or the view button picks the sheet instead of opening it.
        If Work_State_str = "单选" Then
            BtnSelect_djbh_Click(sender, e)
            Exit Sub
        End If
        If Cur_Djbh() = "" Then MsgBox("您还没有选中单据，请点击表格选择单据") : Exit Sub
        Ywdj_Look_DJ(Cur_Djbh(), "生产流程表", False, "", False)
    End Sub

    Private Sub btnjd_Click(sender As Object, e As EventArgs) Handles btnjd.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品生产流程表_进度管理(Cur_Djbh())
    End Sub

    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Cur_Djbh() = "" Then MsgBox("您还没有选中单据，请点击表格选择单据") : Exit Sub
        ' Approval runs through an unshown frmyw_sclcb whose constructor checks the view
        ' permission. IsDisposed catches a refused permission, and the list is searched again only
        ' when approval succeeds.
        Dim f As New frmyw_sclcb(True)
        If f.IsDisposed Then Exit Sub
        If f.DJ_SH(Cur_Djbh(), True, True) Then Find_sp()
        f.Dispose()
    End Sub

    Private Sub BtnCxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Cur_Djbh() = "" Then MsgBox("您还没有选中单据，请点击表格选择单据") : Exit Sub
        ' Cancelling approval follows the same pattern, using a temporary sheet window and
        ' refreshing the list only on success.
        Dim f As New frmyw_sclcb(True)
        If f.IsDisposed Then Exit Sub
        If f.DJ_CxSH(Cur_Djbh(), True) Then Find_sp()
        f.Dispose()
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' Prints the grid as it is currently shown, including the numbering and the total row.
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品生产流程查询", "")
        If f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

End Class
