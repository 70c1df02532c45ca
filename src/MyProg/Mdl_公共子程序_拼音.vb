Namespace MyProg
Partial Module Mdl_公共子程序
    ''' <summary>
    ''' The first letters of the pinyin of Text, upper case, for the search code (拼音编号): each
    ''' common hanzi gives its initial by its place in the GB2312 table (the first-level hanzi are
    ''' in pinyin order), letters and digits stay, everything else is left out.
    ''' </summary>
    Public Function Get_Py(ByVal Text As String) As String
        If Text Is Nothing Then Return ""
        ' GB2312 code where each initial's run of first-level hanzi starts, and the initial.
        Static Starts() As Integer = {&HB0A1, &HB0C5, &HB2C1, &HB4EE, &HB6EA, &HB7A2, &HB8C1, &HB9FE, &HBBF7, &HBFA6, &HC0AC, &HC2E8, &HC4C3, &HC5B6, &HC5BE, &HC6DA, &HC8BB, &HC8F6, &HCBFA, &HCDDA, &HCEF4, &HD1B9, &HD4D1}
        Static Letters As String = "ABCDEFGHJKLMNOPQRSTWXYZ"
        Dim Gb As System.Text.Encoding = System.Text.Encoding.GetEncoding(936)
        Dim Sb As New System.Text.StringBuilder
        For Each C As Char In Text
            If C < ChrW(128) Then
                If Char.IsLetterOrDigit(C) Then Sb.Append(Char.ToUpperInvariant(C))
                Continue For
            End If
            Dim B() As Byte = Gb.GetBytes(C.ToString)
            If B.Length <> 2 Then Continue For
            Dim Code As Integer = B(0) * 256 + B(1)
            If Code < Starts(0) OrElse Code > &HD7F9 Then Continue For
            Dim I As Integer = Starts.Length - 1
            While Code < Starts(I)
                I -= 1
            End While
            Sb.Append(Letters(I))
        Next
        Return Sb.ToString
    End Function
End Module
End Namespace
