''' <summary>
''' A combo box that lists names (Mc) and keeps each name's number (Bh) beside it, so a picker can
''' show the name and hand back the number. Filled from SysVal_Khinfo / SysVal_Gysinfo.
''' </summary>
Public Class ComboboxBhMc
    Inherits ComboBox

    Public Structure Struct_BhMc
        Dim Bh As String
        Dim Mc As String
    End Structure

    Private BhMc() As Struct_BhMc = Nothing

    Public Sub New()
        AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
        AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
    End Sub

    ''' <summary>Lists the names of the given pairs; the text is left as it was.</summary>
    Public Sub Fill_Val(ByVal Vals() As Struct_BhMc)
        Dim OldText As String = Text
        BhMc = Vals
        Items.Clear()
        If Vals IsNot Nothing Then
            For Each V As Struct_BhMc In Vals
                If V.Mc <> "" Then Items.Add(V.Mc)
            Next
        End If
        Text = OldText
    End Sub

    ''' <summary>The number of the text, matched as a listed name first and then as a listed number.</summary>
    Public Function GetBh() As String
        Dim T As String = Text.Trim
        If T = "" OrElse BhMc Is Nothing Then Return ""
        For Each V As Struct_BhMc In BhMc
            If V.Mc = T Then Return V.Bh
        Next
        For Each V As Struct_BhMc In BhMc
            If String.Compare(V.Bh, T, True) = 0 Then Return V.Bh
        Next
        Return ""
    End Function

    ''' <summary>The listed name of a number, or "" when the number is not listed.</summary>
    Public Function Getmc(ByVal Bh As String) As String
        If Bh = "" OrElse BhMc Is Nothing Then Return ""
        For Each V As Struct_BhMc In BhMc
            If String.Compare(V.Bh, Bh, True) = 0 Then Return V.Mc
        Next
        Return ""
    End Function
End Class
