''' <summary>
''' Warehouse picker list, built like UC_Select_gx: the ticked warehouses as a quoted SQL list
''' ("'A','B'"), or "所有仓库" when that entry or nothing is ticked.
''' </summary>
Public Class UC_Select_Ck
    Inherits UserControl
    Public WithEvents Lbtitle As New Label
    Public WithEvents CLBck As New CheckedListBox

    Public Sub New()
        Lbtitle.Dock = DockStyle.Top
        Lbtitle.Height = 24
        Lbtitle.Text = "选择仓库:"
        CLBck.Dock = DockStyle.Fill
        CLBck.CheckOnClick = True
        Controls.Add(CLBck)
        Controls.Add(Lbtitle)
        Size = New Size(270, 240)
    End Sub

    ''' <summary>Lists every warehouse after "所有仓库" and ticks those in Select_Str.</summary>
    Public Sub Init_Val(ByVal Title As String, ByVal Select_Str As String)
        Lbtitle.Text = Title
        CLBck.Items.Clear()
        CLBck.Items.Add("所有仓库")
        If SysVal_Ck_Info IsNot Nothing Then
            For Each Ck As String In SysVal_Ck_Info
                If Ck <> "" Then CLBck.Items.Add(Ck)
            Next
        End If
        Dim Sel() As String = Select_Str.Replace("'", "").Split(","c)
        For i As Integer = 0 To CLBck.Items.Count - 1
            If Array.IndexOf(Sel, CLBck.Items(i).ToString) >= 0 Then CLBck.SetItemChecked(i, True)
        Next
    End Sub

    Public ReadOnly Property Get_Select_Ck_To_Str() As String
        Get
            Dim S As New List(Of String)
            For Each Ck As Object In CLBck.CheckedItems
                If Ck.ToString = "所有仓库" Then Return "所有仓库"
                S.Add("'" & Ck.ToString.Replace("'", "''") & "'")
            Next
            If S.Count = 0 Then Return "所有仓库"
            Return String.Join(",", S)
        End Get
    End Property
End Class
