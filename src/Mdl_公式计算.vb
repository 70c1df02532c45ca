''' <summary>
''' Works out a number typed as a formula into a quantity or price cell, such as "12*3+4" or
''' "(100-20)/4", so a user can enter the sum instead of the result.
''' </summary>
Module Mdl_公式计算
    ''' <summary>
    ''' The value of the formula in Gs (+ - * / and brackets; full-width signs, × and ÷ are taken
    ''' too) as a Decimal. Text that is not such a formula comes back unchanged, so the caller's
    ''' number check rejects it.
    ''' </summary>
    Public Function CmpGs(ByVal Gs As String) As Object
        If Gs Is Nothing Then Return Gs
        Dim S As String = Gs.Trim
        If S = "" Then Return Gs
        S = S.Replace("（", "(").Replace("）", ")").Replace("×", "*").Replace("÷", "/").Replace("＋", "+").Replace("－", "-").Replace("＊", "*").Replace("／", "/").Replace("．", ".")
        S = S.Replace(" ", "")
        Dim Pos As Integer = 0
        Try
            Dim V As Decimal = Cmp_Add(S, Pos)
            If Pos <> S.Length Then Return Gs
            Return V
        Catch ex As Exception
            Return Gs
        End Try
    End Function

    ' Add := Mul { (+|-) Mul }
    Private Function Cmp_Add(ByVal S As String, ByRef Pos As Integer) As Decimal
        Dim V As Decimal = Cmp_Mul(S, Pos)
        While Pos < S.Length AndAlso (S(Pos) = "+"c OrElse S(Pos) = "-"c)
            Dim Op As Char = S(Pos)
            Pos += 1
            Dim R As Decimal = Cmp_Mul(S, Pos)
            V = IIf(Op = "+"c, V + R, V - R)
        End While
        Return V
    End Function

    ' Mul := Unary { (*|/) Unary }
    Private Function Cmp_Mul(ByVal S As String, ByRef Pos As Integer) As Decimal
        Dim V As Decimal = Cmp_Unary(S, Pos)
        While Pos < S.Length AndAlso (S(Pos) = "*"c OrElse S(Pos) = "/"c)
            Dim Op As Char = S(Pos)
            Pos += 1
            Dim R As Decimal = Cmp_Unary(S, Pos)
            If Op = "*"c Then V = V * R Else V = V / R
        End While
        Return V
    End Function

    ' Unary := [+|-] Unary | ( Add ) | number
    Private Function Cmp_Unary(ByVal S As String, ByRef Pos As Integer) As Decimal
        If Pos >= S.Length Then Throw New FormatException("公式不完整")
        Select Case S(Pos)
            Case "-"c
                Pos += 1
                Return -Cmp_Unary(S, Pos)
            Case "+"c
                Pos += 1
                Return Cmp_Unary(S, Pos)
            Case "("c
                Pos += 1
                Dim V As Decimal = Cmp_Add(S, Pos)
                If Pos >= S.Length OrElse S(Pos) <> ")"c Then Throw New FormatException("括号不配对")
                Pos += 1
                Return V
        End Select
        Dim Start As Integer = Pos
        While Pos < S.Length AndAlso (Char.IsDigit(S(Pos)) OrElse S(Pos) = "."c)
            Pos += 1
        End While
        If Pos = Start Then Throw New FormatException("不是数值")
        Return Decimal.Parse(S.Substring(Start, Pos - Start), Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
