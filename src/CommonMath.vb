Option Strict Off
Option Explicit On

Module CommonMath
    ''' <summary>
    ''' Evaluates an expression of T and F joined by &amp; (and), | (or) and parentheses, where
    ''' &amp; binds tighter than |. Example: "T|F&amp;F" gives True, "(T|F)&amp;F" gives False.
    ''' </summary>
    Public Function Compare(ByVal Expr As String) As Boolean
        Dim Pos As Integer = 1

        Return CompareOr(Expr, Pos)
    End Function

    Private Function CompareOr(ByVal Expr As String, ByRef Pos As Integer) As Boolean
        Dim Res As Boolean = CompareAnd(Expr, Pos)

        Do While Mid(Expr, Pos, 1) = "|"
            Pos += 1
            Res = CompareAnd(Expr, Pos) Or Res
        Loop

        Return Res
    End Function

    Private Function CompareAnd(ByVal Expr As String, ByRef Pos As Integer) As Boolean
        Dim Res As Boolean = CompareTerm(Expr, Pos)

        Do While Mid(Expr, Pos, 1) = "&"
            Pos += 1
            Res = CompareTerm(Expr, Pos) And Res
        Loop

        Return Res
    End Function

    Private Function CompareTerm(ByVal Expr As String, ByRef Pos As Integer) As Boolean
        Dim Res As Boolean
        Dim Ch As String = Mid(Expr, Pos, 1)

        Pos += 1
        If Ch = "(" Then
            Res = CompareOr(Expr, Pos)
            ' Steps over the closing ")".
            Pos += 1
            Return Res
        End If

        Return Ch = "T"
    End Function
End Module
