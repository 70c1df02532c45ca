''' <summary>
''' A category box (FrmDOC, frmkh, frmgys, the find panels): the list holds the categories of one
''' 项目 of the [类别] table in their tree order (类别层次), each drawn indented under its parent.
''' </summary>
Public Class ComboBoxTreeView
    Inherits ComboBox

    Private Levels As New Dictionary(Of String, Integer)
    Private _Allow_New_LB As Boolean = True

    Public Sub New()
        DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
    End Sub

    ''' <summary>When False, a text that is not a listed category is cleared on leaving the box.</summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Property Allow_New_LB As Boolean
        Get
            Return _Allow_New_LB
        End Get
        Set(ByVal value As Boolean)
            _Allow_New_LB = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the categories of Item_Type ("产品类别", "客户类别", "供应商类别", "其它属性" ...). With
    ''' Ygqx_Check_Flag, an operator without rights on all suppliers gets only the supplier
    ''' categories granted to him. The text is kept.
    ''' </summary>
    Public Sub fill_data(ByVal Item_Type As String, ByVal Ygqx_Check_Flag As Boolean)
        Dim OldText As String = Text
        Dim TV As New TreeView
        OC_Treeview_Load_lb(TV, Item_Type, Nothing)
        Items.Clear()
        Levels.Clear()
        If Ygqx_Check_Flag AndAlso Item_Type = "供应商类别" AndAlso Not OC_Curr_Gh_Gysqx_ALL_Flag Then
            Dim Names() As String = MyYgxx.Mdl_相关函数_员工.GysQX_get_LBlist_From_gh(OC_Curr_Gh)
            If Names IsNot Nothing Then
                For Each N As String In Names
                    Add_Item(N, 0)
                Next
            End If
        Else
            Add_Nodes(TV.Nodes, 0)
        End If
        TV.Dispose()
        Text = OldText
    End Sub

    Private Sub Add_Item(ByVal Name As String, ByVal Level As Integer)
        If Name = "" OrElse Levels.ContainsKey(Name) Then Exit Sub
        Levels.Add(Name, Level)
        Items.Add(Name)
    End Sub

    Private Sub Add_Nodes(ByVal Nodes As TreeNodeCollection, ByVal Level As Integer)
        For Each N As TreeNode In Nodes
            Add_Item(N.Text, Level)
            Add_Nodes(N.Nodes, Level + 1)
        Next
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 Then
            Dim Name As String = Items(e.Index).ToString
            Dim Level As Integer = 0
            ' The box itself shows the name without indent.
            If (e.State And DrawItemState.ComboBoxEdit) = 0 Then Levels.TryGetValue(Name, Level)
            Dim R As New Rectangle(e.Bounds.X + Level * 14, e.Bounds.Y, e.Bounds.Width - Level * 14, e.Bounds.Height)
            TextRenderer.DrawText(e.Graphics, Name, e.Font, R, e.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        If Not _Allow_New_LB AndAlso Text <> "" AndAlso Not Items.Contains(Text) Then Text = ""
        MyBase.OnValidating(e)
    End Sub
End Class
