Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' Editor and picker for a tree-shaped named list kept in table 类别 (产品类别, 客户类别,
''' 供应商类别, 费用, 收入, 片区, 其它属性 ...). The rows of one 项目 are stored in 顺序 order with
''' their depth in 类别层次 (1 = top); a row's parent is the nearest row above it one level up.
''' </summary>
Public Class frmlb
    ''' <summary>
    ''' Carries the path of the node chosen when OK is pressed. Callers read it through
    ''' select_nodes.
    ''' </summary>
    Structure _Select_Node
        ''' <summary>The node's text first, then each parent's up to the top level.</summary>
        Dim node_path() As String
    End Structure

    ''' <summary>
    ''' Selects which 项目 rows are read and saved. Only Set_Item_Type changes it, and that setter
    ''' also reloads the tree.
    ''' </summary>
    Dim Item_Type As String = ""
    Dim _Allow_Edit As Boolean = True
    ''' <summary>
    ''' Stays Nothing until BtnOk_Click fills it, and then holds exactly one element.
    ''' </summary>
    Public select_nodes() As _Select_Node

    Public Sub New(ByVal Tree_Flag As Boolean)
        InitializeComponent()
        TV.ShowLines = Tree_Flag
    End Sub

    Public Property Set_Item_Type As String
        Get
            Return Item_Type
        End Get
        Set(value As String)
            Item_Type = value
            ' Only 费用 and 收入 get the suffix 类别 in the title, so "费用" shows as "费用类别". Because the
            ' setter reloads the tree, set it before the window is shown.
            Me.Text = IIf(Item_Type = "费用" Or Item_Type = "收入", Item_Type & "类别", Item_Type)
            Load_Tree()
        End Set
    End Property

    ''' <summary>False makes the window a picker: the edit buttons are hidden.</summary>
    Public Property Allow_Edit As Boolean
        Get
            Return _Allow_Edit
        End Get
        Set(value As Boolean)
            _Allow_Edit = value
            PanEdit.Visible = value
        End Set
    End Property

    Public ReadOnly Property Get_SelectNode_Text As String
        Get
            If select_nodes Is Nothing Then Return ""
            ' Index 0 is the selected node's own text, because BtnOk_Click adds it before its
            ' parents.
            Return select_nodes(0).node_path(0)
        End Get
    End Property

    ''' <summary>The rows of Item_Type in 顺序 order: names and levels.</summary>
    Public Shared Function Read_List(ByVal Item_Type As String, ByRef Levels As List(Of Integer)) As List(Of String)
        Dim Names As New List(Of String)
        Levels = New List(Of Integer)
        Dim Dr As OleDbDataReader = Nothing
        Try
            ' Rows with the same 顺序 are ordered by id. Load_Tree depends on this order to rebuild
            ' parents.
            CNmain.RunSql("select 类别,类别层次 from 类别 where 项目='" & Replace(Item_Type, "'", "''") & "' order by 顺序,id", Dr)
            While Dr.Read
                Names.Add(OC_DbFiledVal_Ret_StrVal(Dr("类别")))
                ' Levels below 1 are raised to 1, so such rows become top-level nodes.
                Levels.Add(Math.Max(1, CInt(OC_DbFiledVal_Ret_DecimalVal(Dr("类别层次")))))
            End While
        Finally
            ' The reader is closed even when reading throws. The exception still reaches the
            ' caller, and Load_Tree reports it.
            If Dr IsNot Nothing Then Dr.Close()
        End Try
        Return Names
    End Function

    ''' <summary>Replaces the stored rows of Item_Type with Names at Levels, numbered in order.</summary>
    Public Shared Function Save_List(ByVal Item_Type As String, ByVal Names As List(Of String), ByVal Levels As List(Of Integer)) As Boolean
        ' True only between BeginTransaction and Commit, so Finally rolls back only when a step
        ' before the commit failed.
        Dim Trans As Boolean = False
        Try
            CNmain.BeginTransaction()
            Trans = True
            CNmain.RunSql("delete from 类别 where 项目='" & Replace(Item_Type, "'", "''") & "'")
            For i As Integer = 0 To Names.Count - 1
                ' 顺序 is renumbered 1 to n in list order, so the saved order is exactly the order
                ' of Names.
                CNmain.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (" & i + 1 & ",'" & Replace(Names(i), "'", "''") & "'," & Levels(i) & ",'" & Replace(Item_Type, "'", "''") & "')")
            Next
            CNmain.Commit()
            Trans = False
            ' Called only after a successful commit.
            SysVal_read(Item_Type)
            Return True
        Catch ex As Exception
            MessageBox.Show("保存" & Item_Type & "失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans Then CNmain.Rollback()
        End Try
    End Function

    Private Sub Load_Tree(Optional ByVal Select_Path As String = "")
        TV.BeginUpdate()
        TV.Nodes.Clear()
        Try
            Dim Levels As List(Of Integer) = Nothing
            Dim Names As List(Of String) = Read_List(Item_Type, Levels)
            ' Last(k) is the most recent node at level k+1, which is the chain of possible parents
            ' for the next row.
            Dim Last As New List(Of TreeNode)
            For i As Integer = 0 To Names.Count - 1
                ' A level that jumps more than one deeper is clamped. With levels 1 then 3, Min(3,
                ' 2) makes the second row a level-2 child of the first.
                Dim Lv As Integer = Math.Min(Levels(i), Last.Count + 1)
                Dim N As New TreeNode(Names(i))
                If Lv = 1 Then TV.Nodes.Add(N) Else Last(Lv - 2).Nodes.Add(N)
                ' Cuts the chain back to this node's depth. Last=[A,B,C] with Lv=2 becomes [A],
                ' and then [A,N] after the Add.
                If Last.Count >= Lv Then Last.RemoveRange(Lv - 1, Last.Count - Lv + 1)
                Last.Add(N)
            Next
        Catch ex As Exception
            ' Nodes built before the failure stay in the tree.
            MessageBox.Show("读取" & Item_Type & "失败！" & vbCrLf & ex.Message)
        End Try
        TV.ExpandAll()
        TV.EndUpdate()
        If Select_Path <> "" Then
            For Each N As TreeNode In All_Nodes(TV.Nodes)
                ' The loop does not stop at a match, so if several nodes share a FullPath, the
                ' last one is selected.
                If N.FullPath = Select_Path Then TV.SelectedNode = N
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pre-order: each parent comes before its children. Save_Tree writes rows in this order, and
    ''' Load_Tree needs it to find parents.
    ''' </summary>
    Private Function All_Nodes(ByVal Nodes As TreeNodeCollection) As List(Of TreeNode)
        Dim L As New List(Of TreeNode)
        For Each N As TreeNode In Nodes
            L.Add(N)
            L.AddRange(All_Nodes(N.Nodes))
        Next
        Return L
    End Function

    ''' <summary>Writes the tree as shown back to the table and reloads it.</summary>
    Private Sub Save_Tree(ByVal Select_Path As String)
        Dim Names As New List(Of String), Levels As New List(Of Integer)
        For Each N As TreeNode In All_Nodes(TV.Nodes)
            Names.Add(N.Text)
            ' TreeNode.Level is zero-based, while 类别层次 starts at 1.
            Levels.Add(N.Level + 1)
        Next
        ' The result is not checked. The reload that follows shows whatever the table now holds,
        ' which is the old list after a rollback.
        Save_List(Item_Type, Names, Levels)
        Load_Tree(Select_Path)
    End Sub

    Private Function Check_Name() As Boolean
        If txtname.Text.Trim = "" Then
            MessageBox.Show("请先录入名称！")
            txtname.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        If Not Check_Name() Then Exit Sub
        Dim N As New TreeNode(txtname.Text.Trim)
        ' The new node becomes a sibling of the selection, or a top-level node when nothing or a
        ' top-level node is selected. It is always appended last.
        If TV.SelectedNode Is Nothing OrElse TV.SelectedNode.Parent Is Nothing Then
            TV.Nodes.Add(N)
        Else
            TV.SelectedNode.Parent.Nodes.Add(N)
        End If
        Save_Tree(N.FullPath)
    End Sub

    Private Sub btnadd_son_Click(sender As Object, e As EventArgs) Handles btnadd_son.Click
        If Not Check_Name() Then Exit Sub
        If TV.SelectedNode Is Nothing Then
            MessageBox.Show("请先选择上级类别！")
            Exit Sub
        End If
        Dim N As New TreeNode(txtname.Text.Trim)
        TV.SelectedNode.Nodes.Add(N)
        Save_Tree(N.FullPath)
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        If TV.SelectedNode Is Nothing Then Exit Sub
        If Not Check_Name() Then Exit Sub
        TV.SelectedNode.Text = txtname.Text.Trim
        Save_Tree(TV.SelectedNode.FullPath)
    End Sub

    Private Sub btndel_Click(sender As Object, e As EventArgs) Handles btndel.Click
        If TV.SelectedNode Is Nothing Then Exit Sub
        ' Removing a node also removes its children, so the prompt adds 及其下级类别 when children
        ' exist.
        If MessageBox.Show("确认删除【" & TV.SelectedNode.Text & "】" & IIf(TV.SelectedNode.Nodes.Count > 0, "及其下级类别", "") & "吗？", "提示", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        TV.SelectedNode.Remove()
        Save_Tree("")
    End Sub

    Private Sub Move_Node(ByVal Offset As Integer)
        Dim N As TreeNode = TV.SelectedNode
        If N Is Nothing Then Exit Sub
        Dim Coll As TreeNodeCollection = IIf(N.Parent Is Nothing, TV.Nodes, N.Parent.Nodes)
        Dim NewIdx As Integer = N.Index + Offset
        ' Moving past the first or last sibling does nothing. A node never changes its parent
        ' here.
        If NewIdx < 0 OrElse NewIdx >= Coll.Count Then Exit Sub
        ' Insert works on the collection without N. From index 2, Offset 1 gives NewIdx 3, which
        ' places N after the sibling that was at index 3.
        N.Remove()
        Coll.Insert(NewIdx, N)
        Save_Tree(N.FullPath)
    End Sub

    Private Sub btnup_Click(sender As Object, e As EventArgs) Handles btnup.Click
        Move_Node(-1)
    End Sub

    Private Sub btndown_Click(sender As Object, e As EventArgs) Handles btndown.Click
        Move_Node(1)
    End Sub

    Private Sub TV_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TV.AfterSelect
        If e.Node IsNot Nothing Then txtname.Text = e.Node.Text
    End Sub

    Private Sub TV_DoubleClick(sender As Object, e As EventArgs) Handles TV.DoubleClick
        ' A double-click confirms only in picker mode. While editing, it just selects.
        If Not _Allow_Edit Then BtnOk_Click(sender, e)
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If TV.SelectedNode Is Nothing Then
            ' With no selection, select_nodes keeps its earlier value.
            Me.DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        Dim Path As New List(Of String)
        Dim N As TreeNode = TV.SelectedNode
        While N IsNot Nothing
            ' The path runs upward from the node, so C under B under A gives {C, B, A}.
            Path.Add(N.Text)
            N = N.Parent
        End While
        ReDim select_nodes(0)
        select_nodes(0).node_path = Path.ToArray
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
