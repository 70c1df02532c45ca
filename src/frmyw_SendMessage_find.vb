''' <summary>
''' Searches and manages pushed messages from the 推送消息 table. On load, the date pickers and filter
''' combo boxes are filled. Find_sp builds a filtered query, reads it into a fresh DataTable and
''' shows it in DGV through CLass_Dgv. Viewing, printing and deleting then work on the rows
''' currently in DGV. A delete checks every selected row first, deletes them, and then calls Find_sp
''' again so the grid matches the table.
''' </summary>
Public Class frmyw_SendMessage_find
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As New System.Text.StringBuilder
    Dim Dt As New System.Data.DataTable

    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date() '设置单据开始时间
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date() '设置单据结束时间

        Me.Txtdjbh.Text = ""
        ' After filling each list its text is cleared, so an empty box means Find_sp adds no
        ' condition for that column.
        Fill_ALL_ywlx(cmbsouywlx, False)
        cmbsouywlx.Text = ""
        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = ""

        '接收状态
        cmbjsstate.Items.Clear()
        ' "所有" is first and is the default, so a new search applies no receipt-status filter until
        ' the user picks another entry.
        cmbjsstate.Items.Add("所有")
        cmbjsstate.Items.Add("未接收")
        cmbjsstate.Items.Add("已接收")
        cmbjsstate.Text = "所有"
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim fx As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "推送消息", "")
        If fx Is Nothing OrElse fx.IsDisposed Then '====3=======首先检查是有已经装载窗体 
            Exit Sub
        End If
        fx.ShowDialog()
        fx.Dispose()
    End Sub

    Private Sub BtnFind_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub

    Sub Find_sp()
        Dim SumCol_Text As String = "" '合计行的首列显示的文本
        Dim SumCol_hjcols() As String = {}
        Dim sdr As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor

        Try
            SqlStr = New System.Text.StringBuilder

            SqlStr.Append("select  单据编号,日期,推送部门,推送给业务,制单人,推送备注,推送接收人,推送接收日期 ")
            SqlStr.Append(" from   [推送消息]  ")
            ' The range is inclusive at both ends. Both dates are formatted with
            ' OC_format_DateTime and wrapped in the same delimiter text.
            SqlStr.Append(" where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###")
            '数据来源业务
            If cmbsouywlx.Text <> "" And cmbsouywlx.Text <> "所有" Then SqlStr.Append(" and  [推送部门]='" & cmbsouywlx.Text.Replace("'", "''") & "'")
            '指向业务
            If cmbsendywlx.Text <> "" And cmbsendywlx.Text <> "所有" Then SqlStr.Append(" and  [推送给业务]='" & cmbsendywlx.Text.Replace("'", "''") & "'")
            '接收状态
            If cmbjsstate.Text = "未接收" Then SqlStr.Append(" and  [推送接收人]=''")
            ' Only the exact texts "未接收" and "已接收" add a condition. "所有" or any other text leaves
            ' the receipt status unfiltered.
            If cmbjsstate.Text = "已接收" Then SqlStr.Append(" and  [推送接收人]<>''")

            ' Doubling single quotes keeps the typed text inside the SQL string literal. The %…%
            ' pattern matches any document number that contains the text.
            If Txtdjbh.Text <> "" Then SqlStr.Append(" and [单据编号] like '%").Append(Txtdjbh.Text.Replace("'", "''")).Append("%'")
            SqlStr.Append(" order by [单据编号]")

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' sdr is read only after this call returns. Find_sp relies on RunSql to open the
            ' reader for the built query.
            Call CNmain.RunSql(SqlStr.ToString, sdr)

            Dt = New System.Data.DataTable '没有这个，点 删除按钮后。显示的是以前查找的数据 
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = sdr
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumCol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' The order matters: the reader fills Dt first, and Dt is then bound to DGV. Binding
            ' before filling would show an empty grid.
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_Dt_To_Dgv()
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' This runs on success and on error, so the reader is closed and the cursor and
            ' progress prompt are always reset.
            If Not IsNothing(sdr) Then sdr.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        '改变表格控件的显示顺序和是否显示等
        Dim fx As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        fx.Left = Control.MousePosition.X
        fx.Top = Control.MousePosition.Y

        fx.ShowDialog()
        fx.Dispose()

    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub

    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlook.Click
        Dim DJ_bh As String = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            ' Reading by column name requires the query to return a 单据编号 column.
            DJ_bh = DGV.CurrentRow.Cells.Item("单据编号").Value.ToString

            ' A total row is recognised by "合计" in its document-number cell and cannot be opened
            ' as a document.
            If DJ_bh.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            End If

            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(DJ_bh, "推送消息", False, "", False)

        End If
    End Sub

    Private Sub btndel_Click(sender As Object, e As EventArgs) Handles btndel.Click
        If MessageBox.Show("您确认要删除选中的记录吗?" & vbCrLf & vbCrLf &
                                   " 只可能删除以下的单据:" & vbCrLf &
                                   "1.单据未接收" & vbCrLf &
                                   "2.制单人是当前工号【既只可以删除本人的单据】", "确认", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub

        ' The array starts with one empty slot and Index starts at -1. The first selected row
        ' therefore fills slot 0. For example, three selected rows end with Index = 2 and a
        ' three-element array.
        Dim Djbhs() As String = {""}
        Dim Zdr As String = ""
        Dim Jsed As Boolean = False
        Dim Index As Integer = -1

        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Every selected row is checked before anything is deleted. The first row that is already
        ' received or belongs to another user stops the whole operation, so no rows are deleted.
        ' Row numbers in the messages are 1-based.
        For Each r As Object In DGV.Rows
            If r.Selected = True Then
                Zdr = r.Cells("制单人").Value.ToString
                ' A row counts as received when its receiver value, as returned by
                ' OC_DbFiledVal_Ret_StrVal, is not an empty string.
                Jsed = IIf(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(r.Cells("推送接收人").Value.ToString) = "", False, True)
                If Jsed Then
                    MessageBox.Show("第:" & r.index + 1 & " 行的消息已接收,不可以删除!")
                    Exit Sub
                End If
                ' The creator is compared with the current user number after trimming and
                ' upper-casing, so differences in case or surrounding spaces still match.
                If Zdr.ToUpper.Trim <> OC_Curr_Gh.ToUpper.Trim Then
                    MessageBox.Show("第:" & r.index + 1 & " 行的消息不是本人发送的,不可以删除!")
                    Exit Sub
                End If

                Index += 1
                ReDim Preserve Djbhs(Index)
                Djbhs(Index) = r.Cells("单据编号").Value.ToString
            End If
        Next

        If Index = -1 Then
            MsgBox("请先选择表格中的消息！", MsgBoxStyle.Information)
            Exit Sub
        End If

        For i As Integer = 0 To Index
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_SendMessage_Del(Djbhs(i))
        Next

        MessageBox.Show("单据删除操作完成!")

        ' Searching again reloads the grid so the deleted rows disappear.
        Call Find_sp()
    End Sub

End Class
