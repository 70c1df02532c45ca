''' <summary>
''' Supplier picker: cmbgys lists the suppliers by name (a number typed in is turned into its
''' name when the box is left) and the button opens the supplier list to pick one.
''' </summary>
Public Class Uc_Gys
    Private Gys As New Class_GYS

    ''' <summary>Lists the suppliers the operator may use (SysVal_Gysinfo).</summary>
    Public Sub Fill_Val()
        If SysVal_Gysinfo Is Nothing Then SysVal_read("供应商")
        cmbgys.Fill_Val(SysVal_Gysinfo)
    End Sub

    ''' <summary>The number of the supplier in the box, found by name or by number; "" if none.</summary>
    Public Function GetBh() As String
        Dim Bh As String = cmbgys.GetBh()
        If Bh <> "" Then Return Bh
        Dim T As String = cmbgys.Text.Trim
        If T = "" Then Return ""
        Bh = Gys.Get_Gys_BH(T)
        If Bh = "" Then Bh = OC_DbFiledVal_Ret_StrVal(Gys.Gys_Read_Val(T, "", "供应商编号"))
        Return Bh
    End Function

    ''' <summary>The name of the supplier in the box; "" when the box holds no known supplier.</summary>
    Public Function Getmc() As String
        Dim Bh As String = GetBh()
        If Bh = "" Then Return ""
        Dim Mc As String = cmbgys.Getmc(Bh)
        If Mc = "" Then Mc = Gys.Get_Gys_Mc(Bh)
        Return Mc
    End Function

    ''' <summary>Shows the supplier with this number; an unknown number empties the box.</summary>
    Public Sub SetBh(ByVal Bh As String)
        Bh = OC_DbFiledVal_Ret_StrVal(Bh)
        Dim Mc As String = ""
        If Bh <> "" Then
            Mc = cmbgys.Getmc(Bh)
            If Mc = "" Then Mc = Gys.Get_Gys_Mc(Bh)
        End If
        cmbgys.Text = Mc
    End Sub

    Public Sub SetMc(ByVal Mc As String)
        cmbgys.Text = OC_DbFiledVal_Ret_StrVal(Mc)
    End Sub

    Public Function Check_gys_Exist() As Boolean
        Dim Bh As String = GetBh()
        If Bh = "" Then Return False
        Return Gys.Check_Exist_Gysbh(Bh)
    End Function

    Public Sub LockAll()
        cmbgys.Enabled = False
        BtnSelect.Enabled = False
    End Sub

    ' A number typed in is shown as its name.
    Private Sub Show_Name()
        Dim T As String = cmbgys.Text.Trim
        If T = "" Then Exit Sub
        Dim Mc As String = Getmc()
        If Mc <> "" AndAlso Mc <> T Then cmbgys.Text = Mc
    End Sub

    Private Sub BtnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSelect.Click
        Dim Bh As String = Gys.Select_Bh()
        If Bh <> "" Then SetBh(Bh)
        cmbgys.Focus()
    End Sub

    ' The forms handle LostFocus on the picker itself; it is raised when the focus leaves it.
    Private Sub Uc_Gys_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
        Show_Name()
        OnLostFocus(e)
    End Sub

    Private Sub cmbgys_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmbgys.KeyDown
        If e.KeyCode = Keys.Enter Then Show_Name()
        OnKeyDown(e)
    End Sub
End Class
