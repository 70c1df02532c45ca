Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
''' <summary>
''' 员工操作业务查询: what operators did to documents in a date range (单据操作历史: saved, approved,
''' voided, changed ...), for one operator or all, and for one document type or all.
''' </summary>
Public Class frmreport_yg_work_rec
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Dt holds the table of the last search, numbered in query order.
    ''' </summary>
    Private Dt As New DataTable

    Public Sub New()
        InitializeComponent()
        ' Viewing this report needs the 系统日志_查看 right; without it the form closes before it is
        ' shown.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("系统日志_查看", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        cmbyg.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        ' The text is cleared after filling, so by default no operator filter applies.
        cmbyg.Text = ""
        Dim Dr As OleDbDataReader = Nothing
        Try
            cmbywlx.Items.Clear()
            cmbywlx.Items.Add("所有业务")
            CNmain.RunSql("select distinct 业务类型 from 单据操作历史 order by 业务类型", Dr)
            While Dr.Read
                ' The list is the sentinel "所有业务" followed by each distinct non-empty type found
                ' in 单据操作历史. If reading fails, only the sentinel remains and it is still selected
                ' below.
                If Dr("业务类型").ToString <> "" Then cmbywlx.Items.Add(Dr("业务类型").ToString)
            End While
        Catch ex As Exception
            MessageBox.Show("读取业务类型失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
        End Try
        cmbywlx.Text = "所有业务"
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Public Sub Find_sp()
        ' The grid is emptied first, so a failed query does not leave the old results on screen.
        DGV.DataSource = Nothing
        Dim cn As OleDbConnection = Nothing
        Dim Dr As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("", cn)
            Dim sql As String = "select ls.日期,ls.工号,yg.姓名,ls.业务类型,ls.单据编号,ls.事件,ls.备注 from 单据操作历史 as ls left join 员工信息 as yg on ls.工号=yg.工号"
            ' between is inclusive, and the picker values are passed with their time of day, so
            ' the upper bound is DTPrq2's exact value.
            sql &= " where ls.日期 between ? and ?"
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
            ' Each optional clause adds its ? and its parameter together, in the same order,
            ' because OleDb binds parameters by position.
            If cmbyg.GetGh() <> "" Then
                sql &= " and ls.工号=?"
                cmd.Parameters.AddWithValue("@gh", cmbyg.GetGh())
            End If
            If cmbywlx.Text <> "" AndAlso cmbywlx.Text <> "所有业务" Then
                sql &= " and ls.业务类型=?"
                cmd.Parameters.AddWithValue("@ywlx", cmbywlx.Text)
            End If
            ' CommandText is set only after every condition is appended; the command was created
            ' with empty text for that reason.
            cmd.CommandText = sql & " order by ls.日期,ls.id"
            Dr = cmd.ExecuteReader()
            Dt = New DataTable
            Dt.Load(Dr)
            ' 序号 is put at ordinal 0 and numbered 1..n in the date and id order of the query.
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
            Next
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = ""
            CLass_Dgv.T_Sumcol_hjcols = New String() {}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_Dt_To_Dgv()
        Catch ex As Exception
            Prompt_Proc_Close()
            MsgBox("查询出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Both the button and a double-click on the grid open the document of the current row.
    ''' </summary>
    Private Sub btnlookdj_Click(sender As Object, e As EventArgs) Handles btnlookdj.Click, DGV.DoubleClick
        If DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请先选择表格中的单据！")
            Exit Sub
        End If
        Dim ywlx As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("业务类型").Value)
        Dim djbh As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
        ' An operation without a document type or number opens nothing.
        If ywlx <> "" AndAlso djbh <> "" Then Ywdj_Look_DJ(djbh, ywlx)
    End Sub
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "员工操作业务记录", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim F As New frmDgvMenu(Me, DGV, Me.Name & "." & DGV.Name, Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks are passed to the grid helper with the column index.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' A right-click passes an empty business type to proc_dgv_mouse_right, because rows here
        ' mix types.
        If e.Button = MouseButtons.Right Then proc_dgv_mouse_right(sender, e, MousePosition, "")
    End Sub
End Class
