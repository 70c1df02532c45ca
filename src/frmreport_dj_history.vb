Imports System.Data.OleDb
''' <summary>
''' One document's history: every event 单据操作历史 holds for its type and number (saved,
''' approved, voided, changed ...), oldest first, with who did it.
''' </summary>
Public Class frmreport_dj_history
    ''' <summary>
    ''' Configured by Find_sp through its T_ properties and then asked to fill DGV through
    ''' OC_Dt_To_Dgv.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private Dt As New DataTable
    ''' <summary>
    ''' Ywlx and Djbh are set once by the constructor. They select the history rows and also appear
    ''' in the title and the print caption.
    ''' </summary>
    Private Ywlx As String = ""
    Private Djbh As String = ""

    Public Sub New(ByVal _ywlx As String, ByVal _djbh As String)
        InitializeComponent()
        Ywlx = _ywlx
        Djbh = _djbh
        LBmain.Text = Ywlx & "  " & Djbh & "  的操作历史"
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Find_sp()
    End Sub

    Public Sub Find_sp()
        ' Detaching the old source first means the grid stays empty if the query below fails.
        DGV.DataSource = Nothing
        Dim cn As OleDbConnection = Nothing
        Dim Dr As OleDbDataReader = Nothing
        Try
            CNmain.Get_Oledb(cn)
            ' The left join keeps events whose 工号 has no employee row, with 姓名 left empty.
            ' Ordering by id after 日期 keeps events with equal dates in id order.
            Dim cmd As New OleDbCommand("select ls.日期,ls.事件,ls.工号,yg.姓名,ls.备注 from 单据操作历史 as ls left join 员工信息 as yg on ls.工号=yg.工号 where ls.业务类型=? and ls.单据编号=? order by ls.日期,ls.id", cn)
            ' OleDb binds parameters by position, so these two AddWithValue calls must stay in the
            ' order of the ? placeholders.
            cmd.Parameters.AddWithValue("@ywlx", Ywlx)
            cmd.Parameters.AddWithValue("@djbh", Djbh)
            Dr = cmd.ExecuteReader()
            Dt = New DataTable
            Dt.Load(Dr)
            ' 序号 is added after loading and moved to the first column. Rows are numbered in query
            ' order, so three events get 1, 2, 3.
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
            ' The print form gets the same key, so the grid helper and printing refer to one
            ' table.
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_Dt_To_Dgv()
        Catch ex As Exception
            MsgBox("查找操作历史失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
        End Try
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(DGV, Me.Name & "." & DGV.Name, Ywlx & "(" & Djbh & ")操作历史", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
