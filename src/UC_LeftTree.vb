''' <summary>
''' The main menu as a tree, kept folded in the narrow panel at the left of the document and find
''' windows (Load_UCleftTree puts it there): the panel opens when the mouse comes over it and
''' folds again when the mouse leaves; a click on a command runs that main-menu command.
''' </summary>
Public Class UC_LeftTree
    Inherits UserControl

    ''' <summary>
    ''' The tree stays hidden while the panel is folded, and it is filled from the main menu the
    ''' first time the panel opens.
    ''' </summary>
    Private WithEvents TV As New TreeView
    Private WithEvents Fold_Timer As New Timer
    ''' <summary>
    ''' A value of -1 means the folded width is not captured yet; the first Open_Tree records the
    ''' parent's width so each fold can restore it.
    ''' </summary>
    Private Folded_Width As Integer = -1
    Private Const Open_Width As Integer = 200

    Public Sub New()
        TV.Dock = DockStyle.Fill
        TV.BorderStyle = BorderStyle.None
        TV.ShowRootLines = True
        TV.Visible = False
        Controls.Add(TV)
        Fold_Timer.Interval = 300
    End Sub

    ''' <summary>
    ''' Returns MenuStrip1 of the first open Frmmain, or Nothing when none is open, in which case
    ''' Open_Tree leaves the panel folded.
    ''' </summary>
    Private Function Main_Menu() As MenuStrip
        For Each F As Form In Application.OpenForms
            If TypeOf F Is Frmmain Then Return CType(F, Frmmain).MenuStrip1
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the menu into the tree recursively, skipping separators and other non-menu items,
    ''' unavailable items and items with blank text; each node's Tag keeps its menu item for the
    ''' click.
    ''' </summary>
    Private Sub Add_Items(ByVal Items As ToolStripItemCollection, ByVal Nodes As TreeNodeCollection)
        For Each It As ToolStripItem In Items
            Dim Mi As ToolStripMenuItem = TryCast(It, ToolStripMenuItem)
            If Mi Is Nothing OrElse Not Mi.Available Then Continue For
            ' Removing the mnemonic marker turns "文件(&F)" into "文件(F)".
            Dim Text As String = Mi.Text.Replace("&", "")
            If Text.Trim = "" Then Continue For
            Dim N As TreeNode = Nodes.Add(Text)
            N.Tag = Mi
            If Mi.HasDropDownItems Then Add_Items(Mi.DropDownItems, N.Nodes)
        Next
    End Sub

    Private Sub Open_Tree()
        Fold_Timer.Stop()
        If Parent Is Nothing Then Exit Sub
        If Folded_Width < 0 Then Folded_Width = Parent.Width
        ' The tree is built only once, so later changes to the menu do not reach it.
        If TV.Nodes.Count = 0 Then
            Dim Ms As MenuStrip = Main_Menu()
            If Ms Is Nothing Then Exit Sub
            Add_Items(Ms.Items, TV.Nodes)
        End If
        TV.Visible = True
        Parent.Width = Open_Width
        Parent.BringToFront()
    End Sub

    Private Sub UC_LeftTree_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter, TV.MouseEnter
        Open_Tree()
    End Sub

    ''' <summary>
    ''' Leaving only starts the timer, because moving from the control onto TV raises MouseLeave on
    ''' one and MouseEnter on the other, and that enter stops the timer again.
    ''' </summary>
    Private Sub TV_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles TV.MouseLeave, Me.MouseLeave
        Fold_Timer.Start()
    End Sub

    Private Sub Fold_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Fold_Timer.Tick
        If Parent Is Nothing Then Fold_Timer.Stop() : Exit Sub
        ' While the pointer is anywhere over the parent's screen rectangle the panel stays open
        ' and the timer keeps ticking.
        If Parent.RectangleToScreen(Parent.ClientRectangle).Contains(Control.MousePosition) Then Exit Sub
        Fold_Timer.Stop()
        TV.Visible = False
        If Folded_Width >= 0 Then Parent.Width = Folded_Width
    End Sub

    Private Sub TV_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TV.NodeMouseClick
        ' Only left clicks on leaf nodes run a command; clicks on branches just expand or collapse
        ' them.
        If e.Button <> MouseButtons.Left OrElse e.Node.Nodes.Count > 0 Then Exit Sub
        Dim Mi As ToolStripMenuItem = TryCast(e.Node.Tag, ToolStripMenuItem)
        If Mi Is Nothing OrElse Not Mi.Enabled Then Exit Sub
        TV.Visible = False
        If Folded_Width >= 0 AndAlso Parent IsNot Nothing Then Parent.Width = Folded_Width
        ' The panel folds first, then PerformClick raises the item's Click as if it had been
        ' chosen in the menu.
        Mi.PerformClick()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Fold_Timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
