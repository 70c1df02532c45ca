Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' Editor and picker for a flat named list: units, origins, brands, materials, shelves, credit
''' grades, scopes, delivery and settlement ways, remarks, wage items ... kept in table 类别 under
''' its 项目 name; 结算方式 and 发票类型 have tables of their own (column 名称).
''' </summary>
Public Class Frminfo
    ''' <summary>
    ''' Item_Type picks the table through Table_Of, is passed to Read_info_RetTOarr and SysVal_read,
    ''' and appears in error messages.
    ''' </summary>
    Dim Item_Type As String = ""
    Dim Select_Mode As Boolean = False
    ''' <summary>
    ''' Stays "" until BtnOk_Click stores the selected entry.
    ''' </summary>
    Dim Select_Val As String = ""

    ''' <summary>
    ''' Setting this property also sets the caption and reloads the list at once, so assigning it
    ''' again refreshes the window.
    ''' </summary>
    Public Property Set_Item_Type As String
        Get
            Return Item_Type
        End Get
        Set(value As String)
            Item_Type = value
            Me.Text = Item_Type
            Load_List()
        End Set
    End Property

    ''' <summary>Shows the window as a picker: OK returns the chosen entry.</summary>
    Public Sub Set_Select_Mode()
        Select_Mode = True
        BtnOk.Visible = True
    End Sub

    Public Function get_select_val() As String
        Return Select_Val
    End Function

    ''' <summary>The table, its name column and the condition that keeps to this list.</summary>
    Private Sub Table_Of(ByRef Tb As String, ByRef Col As String, ByRef Where As String)
        Select Case Item_Type
            Case "结算方式", "发票类型"
                Tb = Item_Type : Col = "名称" : Where = "1=1"
            Case Else
                ' Rows in 类别 are kept apart by 项目, so changes reach only this list. Example:
                ' Item_Type 单位 gives table 类别, column 类别, condition 项目='单位'. The "1=1" above lets
                ' callers always append " and ...".
                Tb = "类别" : Col = "类别" : Where = "项目='" & Replace(Item_Type, "'", "''") & "'"
        End Select
    End Sub

    Private Sub Load_List(Optional ByVal Select_Name As String = "")
        LBinfo.Items.Clear()
        For Each S As String In Read_info_RetTOarr(Item_Type)
            ' Empty entries are left out of the list.
            If S <> "" Then LBinfo.Items.Add(S)
        Next
        ' Selecting an item raises SelectedIndexChanged, which copies the name into txtname.
        If Select_Name <> "" Then LBinfo.SelectedItem = Select_Name
    End Sub

    ''' <summary>
    ''' On an exception it shows the message and returns False, so callers skip the reload.
    ''' </summary>
    Private Function Run(ByVal Sql As String) As Boolean
        Try
            CNmain.RunSql(Sql)
            Return True
        Catch ex As Exception
            MessageBox.Show("保存" & Item_Type & "失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub Saved(ByVal Select_Name As String)
        SysVal_read(Item_Type)
        Load_List(Select_Name)
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        Dim Mc As String = txtname.Text.Trim
        If Mc = "" Then txtname.Focus() : Exit Sub
        ' The duplicate check compares exact text against the entries now shown.
        If LBinfo.Items.Contains(Mc) Then
            MessageBox.Show("【" & Mc & "】已经存在！")
            Exit Sub
        End If
        Dim Tb As String = "", Col As String = "", Where As String = ""
        Table_Of(Tb, Col, Where)
        ' A new entry gets 顺序 one past the current count, placing it last. Example: with 4 entries
        ' it gets 5.
        Dim Sx As Integer = LBinfo.Items.Count + 1
        Dim Ok As Boolean
        Select Case Tb
            Case "结算方式" : Ok = Run("insert into 结算方式 (顺序,名称,金额) values (" & Sx & ",'" & Replace(Mc, "'", "''") & "',0)")
            Case "发票类型" : Ok = Run("insert into 发票类型 (顺序,名称) values (" & Sx & ",'" & Replace(Mc, "'", "''") & "')")
            Case Else : Ok = Run("insert into 类别 (顺序,类别,类别层次,项目) values (" & Sx & ",'" & Replace(Mc, "'", "''") & "',1,'" & Replace(Item_Type, "'", "''") & "')")
        End Select
        If Ok Then Saved(Mc)
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ' The selected entry is the old name and txtname holds the new one.
        If LBinfo.SelectedItem Is Nothing Then Exit Sub
        Dim Mc As String = txtname.Text.Trim
        If Mc = "" Then txtname.Focus() : Exit Sub
        Dim Tb As String = "", Col As String = "", Where As String = ""
        Table_Of(Tb, Col, Where)
        If Run("update " & Tb & " set " & Col & "='" & Replace(Mc, "'", "''") & "' where " & Where & " and " & Col & "='" & Replace(LBinfo.SelectedItem.ToString, "'", "''") & "'") Then Saved(Mc)
    End Sub

    Private Sub btndel_Click(sender As Object, e As EventArgs) Handles btndel.Click
        If LBinfo.SelectedItem Is Nothing Then Exit Sub
        If MessageBox.Show("确认删除【" & LBinfo.SelectedItem.ToString & "】吗？", "提示", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Dim Tb As String = "", Col As String = "", Where As String = ""
        Table_Of(Tb, Col, Where)
        ' Passing "" leaves nothing selected after the reload.
        If Run("delete from " & Tb & " where " & Where & " and " & Col & "='" & Replace(LBinfo.SelectedItem.ToString, "'", "''") & "'") Then Saved("")
    End Sub

    Private Sub Move_Item(ByVal Offset As Integer)
        Dim I As Integer = LBinfo.SelectedIndex
        ' Moves past either end are ignored. Example: the first item moved up gives index -1 and
        ' exits.
        If I < 0 OrElse I + Offset < 0 OrElse I + Offset >= LBinfo.Items.Count Then Exit Sub
        Dim Mc As Object = LBinfo.Items(I)
        ' The list is reordered on screen first. Then every entry's 顺序 is rewritten as 1..n in the
        ' new order, so any gaps in the stored order are closed.
        LBinfo.Items.RemoveAt(I)
        LBinfo.Items.Insert(I + Offset, Mc)
        Dim Tb As String = "", Col As String = "", Where As String = ""
        Table_Of(Tb, Col, Where)
        For K As Integer = 0 To LBinfo.Items.Count - 1
            ' The loop stops at the first failed update, and rows written before it keep their new
            ' order.
            If Not Run("update " & Tb & " set 顺序=" & K + 1 & " where " & Where & " and " & Col & "='" & Replace(LBinfo.Items(K).ToString, "'", "''") & "'") Then Exit For
        Next
        ' Reselecting the moved entry lets repeated clicks keep moving it.
        Saved(Mc.ToString)
    End Sub

    Private Sub btnup_Click(sender As Object, e As EventArgs) Handles btnup.Click
        Move_Item(-1)
    End Sub

    Private Sub btndown_Click(sender As Object, e As EventArgs) Handles btndown.Click
        Move_Item(1)
    End Sub

    Private Sub LBinfo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LBinfo.SelectedIndexChanged
        If LBinfo.SelectedItem IsNot Nothing Then txtname.Text = LBinfo.SelectedItem.ToString
    End Sub

    Private Sub LBinfo_DoubleClick(sender As Object, e As EventArgs) Handles LBinfo.DoubleClick
        ' A double-click acts as OK only in picker mode.
        If Select_Mode Then BtnOk_Click(sender, e)
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' With nothing selected, OK does nothing and the window stays open.
        If LBinfo.SelectedItem Is Nothing Then Exit Sub
        Select_Val = LBinfo.SelectedItem.ToString
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
