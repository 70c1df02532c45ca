''' <summary>
''' The supplier find panel of frmgys_Find. Get_SQLstr turns its fields into a where body (without
''' "where") on [供应商信息]; Enter in a field raises KeyDown, on which the window runs its query,
''' and Cur_Focus_Object is the field the focus goes back to.
''' </summary>
Public Class UC_find_windows_gys
    Private Const Item_Type As String = "供应商类别"
    Private Const Bh_Col As String = "供应商编号"
    Private Const Mc_Col As String = "供应商"
    Private _Cur_Focus_Object As Control = Nothing

    Public Sub New()
        InitializeComponent()
        For Each Ctl As Control In New Control() {Txtbh, Txtmc, CmbLb, Txtdh, Txtlxr, Txtdz}
            AddHandler Ctl.Enter, AddressOf Field_Enter
            AddHandler Ctl.KeyDown, AddressOf Field_KeyDown
        Next
    End Sub

    ''' <summary>The field that last had the focus.</summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Cur_Focus_Object As Control
        Get
            Return _Cur_Focus_Object
        End Get
        Set(ByVal value As Control)
            _Cur_Focus_Object = value
        End Set
    End Property

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As EventArgs)
        _Cur_Focus_Object = CType(sender, Control)
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            OnKeyDown(e)
        End If
    End Sub

    Private Shared Function Q(ByVal s As String) As String
        Return s.Trim.Replace("'", "''")
    End Function

    ' (a like '%v%' or b like '%v%' ...)
    Private Shared Function Like_Any(ByVal Cols() As String, ByVal V As String) As String
        Dim L As New List(Of String)
        For Each C As String In Cols
            L.Add("[" & C & "] like '%" & Q(V) & "%'")
        Next
        Return "(" & String.Join(" or ", L.ToArray) & ")"
    End Function

    ''' <summary>The where body of the filled fields; "" when none is filled.</summary>
    Public Function Get_SQLstr() As String
        Dim W As New List(Of String)
        If Txtbh.Text.Trim <> "" Then W.Add("[" & Bh_Col & "] like '%" & Q(Txtbh.Text) & "%'")
        If Txtmc.Text.Trim <> "" Then W.Add("[" & Mc_Col & "] like '%" & Q(Txtmc.Text) & "%'")
        If CmbLb.Text.Trim <> "" Then
            If Chkinsublb.Checked Then
                W.Add("[类别] in (" & OC_Get_lb_Son(Q(CmbLb.Text), Item_Type) & ")")
            Else
                W.Add("[类别]='" & Q(CmbLb.Text) & "'")
            End If
        End If
        If Txtdh.Text.Trim <> "" Then W.Add(Like_Any(New String() {"电话", "手机", "联系人电话1", "联系人手机1", "联系人电话2", "联系人手机2", "联系人电话3", "联系人手机3"}, Txtdh.Text))
        If Txtlxr.Text.Trim <> "" Then W.Add(Like_Any(New String() {"联系人1", "联系人2", "联系人3"}, Txtlxr.Text))
        If Txtdz.Text.Trim <> "" Then W.Add("[地址] like '%" & Q(Txtdz.Text) & "%'")
        Return String.Join(" and ", W.ToArray)
    End Function
End Class
