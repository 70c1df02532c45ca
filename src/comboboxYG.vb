' Extends a ComboBox into a staff picker that shows entries of the form code | name and filters
' them as the user types. Fill_Val must run first. It builds the master list listOnit from the
' staff array and keeps the array in _yg, which the name and department look-ups search later. The
' TextUpdate handler rebuilds the visible items from listOnit on each keystroke. GetGh, GetXm,
' GetBm and SetGh convert between the shown text and the staff code by splitting at the separator.
Imports System.Windows.Forms

Public Class comboboxYG
    Inherits ComboBox
    Structure Struct_YG
        Dim Gh As String
        Dim Xm As String
        Dim Bm As String
        Dim Usergroup As String
        Dim Pass As String
    End Structure

    ''' <summary>
    ''' JGF joins each code and name when the entries are built, and JGFsplit is the single
    ''' character they are split at when read back. The spaces around the joiner are why
    ''' Cmp_gh_from_cmbtext drops the last character of the code part.
    ''' </summary>
    Private JGF As String = " | "
    Private JGFsplit As String = "|"

    ''' <summary>
    ''' listOnit holds every entry from the last Fill_Val; listNew holds the filtered subset shown
    ''' while typing.
    ''' </summary>
    Private listOnit As New List(Of String)
    Private listNew As New List(Of String)
    Private _yg As Struct_YG()

    Public Sub Fill_Val(ByVal yg As Struct_YG(), Optional Enter_Flag As Boolean = False)
        Try
            listOnit = New List(Of String)
            listNew = New List(Of String)
            Me.Items.Clear()

            ' When Enter_Flag is set, staff with an empty Usergroup, and staff for whom the
            ' permission named in the remark below holds, are left out of the list.
            If Enter_Flag Then

                For K = 0 To yg.GetUpperBound(0) Step 1
                    If yg(K).Usergroup = "" Then Continue For
                    If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("登录时隐藏此工号", False, yg(K).Gh) Then Continue For
                    listOnit.Add(yg(K).Gh & JGF & yg(K).Xm)
                    'remark:登录时隐藏此工号

                Next
            Else
                For K = 0 To yg.GetUpperBound(0) Step 1

                    listOnit.Add(yg(K).Gh & JGF & yg(K).Xm)

                Next
            End If

            ' _yg keeps the full array, including any staff left out of the list, for GetXm and
            ' GetBm.
            _yg = yg

            Me.Items.AddRange(Me.listOnit.ToArray())

        Catch ex As Exception
            MessageBox.Show("fill_val err" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub cmb_TextUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.TextUpdate
        Try
            Me.Items.Clear()
            listNew.Clear()

            For Each item In Me.listOnit
                ' Matching is a case-insensitive substring test on the whole entry, so part of
                ' either the code or the name finds it; empty text keeps every entry.
                If item.ToString().ToUpper.Contains(Text.ToUpper()) Or Me.Text = "" Then
                    listNew.Add(item)
                End If

            Next

            If Not listNew.Count = 0 Then
                Items.AddRange(listNew.ToArray())

                If Me.Text.Length > 0 Then

                    Me.SelectionStart = Text.Length
                End If
                Me.Cursor = Cursors.Default
                Me.DroppedDown = True
            Else
                ' When nothing matches, a single empty item is added and the caret is put at the
                ' end of the typed text.
                Items.Add("")
                Me.SelectionStart = Text.Length
            End If
        Catch ex As Exception
            MessageBox.Show("textupdate err" & vbCrLf & ex.Message)
        End Try
    End Sub

    Public Function GetGh() As String
        Try
            If Me.Text = "" Then Return ""
            ' Text that is not exactly one of the listed entries, ignoring case, is taken as a
            ' code typed by the user and returned unchanged.
            If Check_cmb_Val_Exist(Me.Text) = False Then Return Me.Text
            Return Cmp_gh_from_cmbtext(Me.Text)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetXm() As String
        Try
            If Me.Text = "" Then Return ""
            If Check_cmb_Val_Exist(Me.Text) = False Then Return ""
            Return Cmp_Xm_from_cmbtext(Me.Text)
        Catch ex As Exception
            MessageBox.Show("GetXm err" & vbCrLf & ex.Message)
            Return ""
        End Try
    End Function

    Public Function GetBm() As String
        Try
            If Me.Text = "" Then Return ""
            If Check_cmb_Val_Exist(Me.Text) = False Then Return ""
            Return Cmp_Bm_from_cmbtext(Me.Text)
        Catch ex As Exception
            MessageBox.Show("GetBm err" & vbCrLf & ex.Message)
            Return ""
        End Try
    End Function

    Private Function Cmp_gh_from_cmbtext(ByVal strval As String) As String

        Dim dstr() As String = strval.Split(JGFsplit)
        ' For example, "G001 | Zhang" splits into "G001 " and " Zhang"; dropping the first part's
        ' last character, the trailing space, gives "G001". Text without a separator is returned
        ' whole.
        If dstr.GetUpperBound(0) = 0 Then Return strval
        If dstr(0).Length > 0 Then Return dstr(0).Substring(0, dstr(0).Length - 1)
        Return dstr(0)
    End Function

    Private Function Cmp_Xm_from_cmbtext(ByVal strval As String) As String
        Dim strGh = GetGh()
        ' Looks up the code that GetGh takes from the current text, comparing case-insensitively,
        ' and returns the first matching record; _yg must already have been set by Fill_Val.
        For K = 0 To _yg.GetUpperBound(0) Step 1
            If String.Equals(_yg(K).Gh, strGh, System.StringComparison.CurrentCultureIgnoreCase) Then Return _yg(K).Xm
        Next
        Return ""
    End Function

    Private Function Cmp_Bm_from_cmbtext(ByVal strval As String) As String
        Dim strGh = GetGh()
        For K = 0 To _yg.GetUpperBound(0) Step 1
            If String.Equals(_yg(K).Gh, strGh, System.StringComparison.CurrentCultureIgnoreCase) Then Return _yg(K).Bm
        Next
        Return ""
    End Function

    Private Function Check_cmb_Val_Exist(ByVal StrVal As String) As Boolean
        For K = 0 To listOnit.ToArray.GetUpperBound(0) Step 1
            If StrVal.ToUpper = listOnit(K).ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub SetGh(ByVal gh As String)
        Try
            ' Shows the first entry whose code equals gh, ignoring case; if none matches, gh
            ' itself is shown, so GetGh still returns it.
            For K = 0 To listOnit.ToArray.GetUpperBound(0) Step 1
                Dim sgh As String = Cmp_gh_from_cmbtext(listOnit(K))

                If sgh.ToUpper = gh.ToUpper Then
                    Me.Text = listOnit(K)
                    Exit Sub
                End If
            Next
            Me.Text = gh
        Catch ex As Exception
            MessageBox.Show("SetGh err" & vbCrLf & ex.Message)
            Me.Text = ""

        End Try
    End Sub

End Class
