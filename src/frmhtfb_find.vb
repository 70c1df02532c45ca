Imports System.Data.OleDb

''' <summary>
''' 协议范本: the agreement texts kept in [协议范本] ([名称], [内容]). Opened from the menu it edits
''' them; the contract and inquiry windows show BtnSelect and read the chosen text with Ret_Bz.
''' </summary>
Public Class frmhtfb_find
    ''' <summary>
    ''' -1 means no stored template is selected: BtnSave then inserts, while BtnDel and BtnSelect do
    ''' nothing or refuse.
    ''' </summary>
    Dim Cur_id As Long = -1
    ''' <summary>
    ''' Ids(i) is the id of lstfb item i; both are filled in the same loop, so the two stay
    ''' index-aligned.
    ''' </summary>
    Dim Ids As New List(Of Long)

    Private Sub frmhtfb_find_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Load_List()
    End Sub

    Private Sub Load_List()
        Dim Rd As OleDbDataReader = Nothing
        lstfb.Items.Clear()
        Ids.Clear()
        Try
            Rd = ywdj_pic.ywdj_pic.Db_Cmd("select [id],[名称] from [协议范本] order by [id]").ExecuteReader()
            Do While Rd.Read()
                Ids.Add(OC_DbFiledVal_Ret_LongVal(Rd("id")))
                lstfb.Items.Add(OC_DbFiledVal_Ret_StrVal(Rd("名称")))
            Loop
        Catch ex As Exception
            MessageBox.Show("读取协议范本失败！" & vbCrLf & ex.Message)
        Finally
            If Rd IsNot Nothing Then Rd.Close()
        End Try
        ' Reloading always drops the selection, so a delete or save never leaves Cur_id pointing
        ' at a stale row.
        Cur_id = -1
        txtmc.Text = ""
        txtnr.Text = ""
    End Sub

    Private Sub lstfb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstfb.SelectedIndexChanged
        ' Clearing the list or its selection raises this event with index -1, which must not be
        ' looked up in Ids.
        If lstfb.SelectedIndex < 0 Then Exit Sub
        Dim Rd As OleDbDataReader = Nothing
        Try
            Cur_id = Ids(lstfb.SelectedIndex)
            Rd = ywdj_pic.ywdj_pic.Db_Cmd("select [名称],[内容] from [协议范本] where [id]=" & Cur_id).ExecuteReader()
            If Rd.Read() Then
                txtmc.Text = OC_DbFiledVal_Ret_StrVal(Rd("名称"))
                txtnr.Text = OC_DbFiledVal_Ret_StrVal(Rd("内容"))
            End If
        Catch ex As Exception
            MessageBox.Show("读取协议范本失败！" & vbCrLf & ex.Message)
        Finally
            If Rd IsNot Nothing Then Rd.Close()
        End Try
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles BtnAdd.Click
        ' ClearSelected raises SelectedIndexChanged with -1, which exits early; Cur_id is then
        ' reset so the next save inserts.
        lstfb.ClearSelected()
        Cur_id = -1
        txtmc.Text = ""
        txtnr.Text = ""
        txtmc.Focus()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If txtmc.Text.Trim = "" Then
            MessageBox.Show("请先录入范本名称！")
            Exit Sub
        End If
        Try
            If Cur_id = -1 Then
                ' The name is trimmed and the content stored as typed; the two values follow the
                ' order of the ? placeholders.
                ywdj_pic.ywdj_pic.Db_Cmd("insert into [协议范本] ([名称],[内容]) values (?,?)", txtmc.Text.Trim, txtnr.Text).ExecuteNonQuery()
            Else
                ywdj_pic.ywdj_pic.Db_Cmd("update [协议范本] set [名称]=?,[内容]=? where [id]=" & Cur_id, txtmc.Text.Trim, txtnr.Text).ExecuteNonQuery()
            End If
            ' The name is saved before Load_List clears txtmc. IndexOf picks the first item with
            ' that name, or -1 leaving nothing selected, and setting the index reloads the row and
            ' Cur_id through the selection event.
            Dim Mc As String = txtmc.Text.Trim
            Load_List()
            lstfb.SelectedIndex = lstfb.Items.IndexOf(Mc)
        Catch ex As Exception
            MessageBox.Show("保存协议范本失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click
        If Cur_id = -1 Then Exit Sub
        If MessageBox.Show("您确认要删除范本:" & txtmc.Text & " 吗？", "删除", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        Try
            ywdj_pic.ywdj_pic.Db_Cmd("delete from [协议范本] where [id]=" & Cur_id).ExecuteNonQuery()
            Load_List()
        Catch ex As Exception
            MessageBox.Show("删除协议范本失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtnSelect_Click(sender As Object, e As EventArgs) Handles BtnSelect.Click, lstfb.DoubleClick
        ' A double-click also lands here, so in editing mode, where BtnSelect is hidden, it does
        ' nothing.
        If Not BtnSelect.Visible Then Exit Sub
        If Cur_id = -1 Then
            MessageBox.Show("请先选择一个范本！")
            Exit Sub
        End If
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>The agreement text of the chosen template, as shown.</summary>
    Public Function Ret_Bz() As String
        ' This is the text currently in the box, so edits made after choosing are returned even
        ' when unsaved.
        Return txtnr.Text
    End Function

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub
End Class
