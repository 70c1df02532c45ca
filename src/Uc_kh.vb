''' <summary>
''' Customer picker: cmbkh lists the customers by name (a number typed in is turned into its
''' name when the box is left) and the button opens the customer list to pick one.
''' </summary>
Public Class Uc_kh
    Private Kh As New Class_Kh

    ''' <summary>Lists the customers the operator may use (SysVal_Khinfo).</summary>
    Public Sub Fill_Val()
        If SysVal_Khinfo Is Nothing Then SysVal_read("客户")
        cmbkh.Fill_Val(SysVal_Khinfo)
    End Sub

    ''' <summary>The number of the customer in the box, found by name or by number; "" if none.</summary>
    Public Function GetBh() As String
        Dim Bh As String = cmbkh.GetBh()
        If Bh <> "" Then Return Bh
        Dim T As String = cmbkh.Text.Trim
        If T = "" Then Return ""
        Bh = Kh.Get_kh_BH(T)
        If Bh = "" Then Bh = OC_DbFiledVal_Ret_StrVal(Kh.KH_Read_Val(T, "", "客户编号"))
        Return Bh
    End Function

    ''' <summary>The name of the customer in the box; "" when the box holds no known customer.</summary>
    Public Function Getmc() As String
        Dim Bh As String = GetBh()
        If Bh = "" Then Return ""
        Dim Mc As String = cmbkh.Getmc(Bh)
        If Mc = "" Then Mc = Kh.Get_kh_Mc(Bh)
        Return Mc
    End Function

    ''' <summary>Shows the customer with this number; an unknown number empties the box.</summary>
    Public Sub SetBh(ByVal Bh As String)
        Bh = OC_DbFiledVal_Ret_StrVal(Bh)
        Dim Mc As String = ""
        If Bh <> "" Then
            Mc = cmbkh.Getmc(Bh)
            If Mc = "" Then Mc = Kh.Get_kh_Mc(Bh)
        End If
        cmbkh.Text = Mc
    End Sub

    Public Sub SetMc(ByVal Mc As String)
        cmbkh.Text = OC_DbFiledVal_Ret_StrVal(Mc)
    End Sub

    Public Function Check_kh_Exist() As Boolean
        Dim Bh As String = GetBh()
        If Bh = "" Then Return False
        Return Kh.Check_Exist_Khbh(Bh)
    End Function

    Public Sub LockAll()
        cmbkh.Enabled = False
        BtnSelect.Enabled = False
    End Sub

    ' A number typed in is shown as its name.
    Private Sub Show_Name()
        Dim T As String = cmbkh.Text.Trim
        If T = "" Then Exit Sub
        Dim Mc As String = Getmc()
        If Mc <> "" AndAlso Mc <> T Then cmbkh.Text = Mc
    End Sub

    Private Sub BtnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSelect.Click
        Dim Bh As String = Kh.Select_Bh()
        If Bh <> "" Then SetBh(Bh)
        cmbkh.Focus()
    End Sub

    ' The forms handle LostFocus on the picker itself; it is raised when the focus leaves it.
    Private Sub Uc_kh_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
        Show_Name()
        OnLostFocus(e)
    End Sub

    Private Sub cmbkh_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmbkh.KeyDown
        If e.KeyCode = Keys.Enter Then Show_Name()
        OnKeyDown(e)
    End Sub
End Class
