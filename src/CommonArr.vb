' Grows, shrinks and searches one-dimensional arrays of primitive types and strings in place, and
' treats delimited strings as lists. The Add routines append one slot with ReDim Preserve and
' create a one-element array when the caller passes Nothing. The Ins routines shift elements right
' to open a slot. The Del routines shift left and trim, and set the array back to Nothing when the
' last element is removed. Every mutator takes the array ByRef, so callers see the resized array
' and must treat Nothing as the empty list, which the Have searches report as -1; the text helpers
' split a string, reuse these routines and join it back.
Option Strict Off
Option Explicit On

Module CommonArr
    ''' <summary>
    ''' Appends Flg as the new last element. For example, Length 3 gives ReDim Preserve Ary(3),
    ''' which is four slots, and Flg lands at index 3. Each call reallocates and copies the whole
    ''' array, so building n elements one at a time costs quadratic copying.
    ''' </summary>
    Public Sub AddBool(ByRef Ary() As Boolean, ByVal Flg As Boolean)
        Dim iMax As Integer

        ' Nothing stands for an empty list; ReDim Ary(0) makes one slot, so UBound below is 0 and
        ' the value goes to index 0.
        If IsNothing(Ary) = True Then
            ReDim Ary(0)
        Else
            ' Length is UBound + 1, so redimensioning to Length adds exactly one slot.
            iMax = Ary.Length
            ReDim Preserve Ary(iMax)
        End If
        Ary(UBound(Ary)) = Flg
    End Sub

    ''' <summary>
    ''' Same append pattern as AddBool, for Byte.
    ''' </summary>
    Public Sub AddByt(ByRef Ary() As Byte, ByVal Num As Byte)
        Dim iMax As Integer

        If IsNothing(Ary) = True Then
            ReDim Ary(0)
        Else
            iMax = Ary.Length
            ReDim Preserve Ary(iMax)
        End If
        Ary(UBound(Ary)) = Num
    End Sub

    ''' <summary>
    ''' Same append pattern as AddBool, for Integer; AddIntUnique and InsInt build on it.
    ''' </summary>
    Public Sub AddInt(ByRef Ary() As Integer, ByVal Num As Integer)
        Dim iMax As Integer

        If IsNothing(Ary) = True Then
            ReDim Ary(0)
        Else
            iMax = Ary.Length
            ReDim Preserve Ary(iMax)
        End If
        Ary(UBound(Ary)) = Num
    End Sub

    ''' <summary>
    ''' Same append pattern as AddBool, for Long.
    ''' </summary>
    Public Sub AddLng(ByRef Ary() As Long, ByVal Num As Long)
        Dim iMax As Integer

        If IsNothing(Ary) = True Then
            ReDim Ary(0)
        Else
            iMax = Ary.Length
            ReDim Preserve Ary(iMax)
        End If
        Ary(UBound(Ary)) = Num
    End Sub

    Public Sub AddSng(ByRef Ary() As Single, ByVal Num As Single)
        Dim iMax As Integer

        If IsNothing(Ary) = True Then
            ReDim Ary(0)
        Else
            iMax = Ary.Length
            ReDim Preserve Ary(iMax)
        End If
        Ary(UBound(Ary)) = Num
    End Sub

    Public Sub AddDbl(ByRef Ary() As Double, ByVal Num As Double)
        Dim iMax As Integer

        If IsNothing(Ary) = True Then
            ReDim Ary(0)
        Else
            iMax = Ary.Length
            ReDim Preserve Ary(iMax)
        End If
        Ary(UBound(Ary)) = Num
    End Sub

    ''' <summary>
    ''' Same append pattern as AddBool, for DateTime values.
    ''' </summary>
    Public Sub AddDate(ByRef Ary() As DateTime, ByVal Dat As DateTime)
        Dim iMax As Integer

        If IsNothing(Ary) = True Then
            ReDim Ary(0)
        Else
            iMax = Ary.Length
            ReDim Preserve Ary(iMax)
        End If
        Ary(UBound(Ary)) = Dat
    End Sub

    ''' <summary>
    ''' Same append pattern as AddBool, for String; AddText and AddStrUnique call it.
    ''' </summary>
    Public Sub AddStr(ByRef Ary() As String, ByVal St As String)
        Dim iMax As Integer

        If IsNothing(Ary) = True Then
            ReDim Ary(0)
        Else
            iMax = Ary.Length
            ReDim Preserve Ary(iMax)
        End If
        Ary(UBound(Ary)) = St
    End Sub

    ''' <summary>
    ''' Appends St as one more item of a delimited string. An empty Txt returns St alone, so no
    ''' leading delimiter appears. Otherwise the text is split, extended and rejoined, so "a,b" plus
    ''' "c" gives "a,b,c". If St itself contains Dlm, a later Split sees it as several items.
    ''' </summary>
    Public Function AddText(ByVal Txt As String, ByVal St As String, Optional ByVal Dlm As String = ",") As String
        Dim aryTxt() As String

        If Txt = "" Then
            Txt = St
        Else
            aryTxt = Split(Txt, Dlm)
            AddStr(aryTxt, St)
            Txt = Join(aryTxt, Dlm)
        End If
        AddText = Txt
    End Function

    ''' <summary>
    ''' Appends a rectangle built from the four values, growing the array by one slot the same way
    ''' as the other Add routines.
    ''' </summary>
    Public Sub AddRct(ByRef List() As Rectangle, ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer)
        If IsNothing(List) = True Then
            ReDim List(0)
        Else
            ReDim Preserve List(UBound(List) + 1)
        End If
        ' The fields are set directly on the new last array element.
        With List(UBound(List))
            .X = X : .Y = Y : .Width = Width : .Height = Height
        End With
    End Sub

    ''' <summary>
    ''' Appends Num only when Array.IndexOf finds no equal element; a Nothing array goes straight to
    ''' AddInt.
    ''' </summary>
    Public Sub AddIntUnique(ByRef Ary() As Integer, ByVal Num As Integer)
        If IsNothing(Ary) = True Then
            AddInt(Ary, Num)
        Else
            If Array.IndexOf(Ary, Num) < 0 Then
                AddInt(Ary, Num)
            End If
        End If
    End Sub

    Public Sub AddLngUnique(ByRef Ary() As Long, ByVal Num As Long)
        If IsNothing(Ary) = True Then
            AddLng(Ary, Num)
        Else
            If Array.IndexOf(Ary, Num) < 0 Then
                AddLng(Ary, Num)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of St, whether it was found or appended. No return type is declared, so
    ''' under Option Strict Off the result is Object. With {"a","b"}, "b" returns 1 without change;
    ''' "c" returns 2 and is appended at index 2.
    ''' </summary>
    Public Function AddStrUnique(ByRef List() As String, ByVal St As String)
        If IsNothing(List) = True Then
            AddStr(List, St)
            AddStrUnique = 0
        Else
            Dim iNum As Integer
            For iNum = 0 To UBound(List)
                If List(iNum) = St Then
                    Exit For
                End If
            Next
            AddStrUnique = iNum
            ' After a For loop runs to completion, the counter is one past its end value, so
            ' UBound + 1 means no match was found.
            If iNum = UBound(List) + 1 Then
                AddStr(List, St)
            End If
        End If
    End Function

    ''' <summary>
    ''' Inserts Flg at Pos and shifts later elements up one. With {a,b,c} and Pos 1, the array grows
    ''' to four slots, c moves to 3, b to 2, and Flg goes to 1. A Pos past the end is clamped to the
    ''' new last index, which appends.
    ''' </summary>
    Public Sub InsBool(ByRef List() As Boolean, ByVal Flg As Boolean, Optional ByVal Pos As Integer = 0)
        Dim i As Integer

        ' UBound on a Nothing array raises an error; the handler at L0 then builds a one-element
        ' list and ignores Pos.
        On Error GoTo L0
        ReDim Preserve List(UBound(List) + 1)
        ' Switches the handler off so that later errors are not taken for an empty list.
        On Error GoTo 0

        If UBound(List) < Pos Then
            Pos = UBound(List)
        End If
        ' Copies from the top down, so each element moves before its slot is overwritten.
        For i = UBound(List) To Pos + 1 Step -1
            List(i) = List(i - 1)
        Next
        List(Pos) = Flg
        Exit Sub

L0:     ReDim List(0)
        List(0) = Flg
    End Sub

    ''' <summary>
    ''' Same insertion as InsBool, for Integer.
    ''' </summary>
    Public Sub InsInt(ByRef List() As Integer, ByVal St As Integer, Optional ByVal Pos As Integer = 0)
        Dim i As Integer

        On Error GoTo L0
        ReDim Preserve List(UBound(List) + 1)
        On Error GoTo 0

        If UBound(List) < Pos Then
            Pos = UBound(List)
        End If
        For i = UBound(List) To Pos + 1 Step -1
            List(i) = List(i - 1)
        Next
        List(Pos) = St
        Exit Sub

L0:     ReDim List(0)
        List(0) = St
    End Sub

    ''' <summary>
    ''' Same insertion as InsBool, for Long.
    ''' </summary>
    Public Sub InsLng(ByRef List() As Long, ByVal Num As Long, Optional ByVal Pos As Integer = 0)
        Dim i As Integer

        On Error GoTo L0
        ReDim Preserve List(UBound(List) + 1)
        On Error GoTo 0

        If UBound(List) < Pos Then
            Pos = UBound(List)
        End If
        For i = UBound(List) To Pos + 1 Step -1
            List(i) = List(i - 1)
        Next
        List(Pos) = Num
        Exit Sub

L0:     ReDim List(0)
        List(0) = Num
    End Sub

    ''' <summary>
    ''' Same insertion as InsBool, for String.
    ''' </summary>
    Public Sub InsStr(ByRef List() As String, ByVal St As String, Optional ByVal Pos As Integer = 0)
        Dim i As Integer

        On Error GoTo L0
        ReDim Preserve List(UBound(List) + 1)
        On Error GoTo 0

        If UBound(List) < Pos Then
            Pos = UBound(List)
        End If
        For i = UBound(List) To Pos + 1 Step -1
            List(i) = List(i - 1)
        Next
        List(Pos) = St
        Exit Sub

L0:     ReDim List(0)
        List(0) = St
    End Sub

    ''' <summary>
    ''' Returns a new array holding List(Start) through List(Final) inclusive. Start 2 and Final 4
    ''' give three elements; List itself is not changed.
    ''' </summary>
    Public Function ClipStr(ByRef List() As String, ByVal Start As Integer, ByVal Final As Integer) As String()
        Dim iNum As Integer
        Dim sRet() As String : ReDim sRet(Final - Start)

        For iNum = 0 To UBound(sRet)
            sRet(iNum) = List(Start + iNum)
        Next

        Return sRet
    End Function

    ''' <summary>
    ''' Removes the element at Num by shifting later elements down and trimming the last slot, so
    ''' {a,b,c,d} with Num 1 becomes {a,c,d}. A one-element list becomes Nothing whatever Num is.
    ''' </summary>
    Public Sub DelBool(ByRef List() As Boolean, ByVal Num As Integer)
        Dim i As Integer

        If UBound(List) <= 0 Then
            List = Nothing
        Else
            For i = Num To UBound(List) - 1
                List(i) = List(i + 1)
            Next
            ReDim Preserve List(UBound(List) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Same removal as DelBool, for Integer.
    ''' </summary>
    Public Sub DelInt(ByRef List() As Integer, ByVal Num As Integer)
        Dim i As Integer

        If UBound(List) <= 0 Then
            List = Nothing
        Else
            For i = Num To UBound(List) - 1
                List(i) = List(i + 1)
            Next
            ReDim Preserve List(UBound(List) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Removes the first element equal to Con, or every one when FlgAll is True; each pass rescans
    ''' from index 0. With {5,3,5} and FlgAll, the first pass leaves {3,5}, the second leaves {3},
    ''' and the third finds no match and exits.
    ''' </summary>
    Public Sub DelIntContent(ByRef List() As Integer, ByVal Con As Integer, Optional ByVal FlgAll As Boolean = False)
        Dim i As Integer
        Dim Num As Integer

        Do While True
            Num = -1
            For i = 0 To UBound(List)
                If List(i) = Con Then
                    Num = i
                    Exit For
                End If
            Next
            If Num = -1 Then Exit Do

            ' A single matching element empties the list to Nothing and returns at once, because
            ' the next scan would call UBound on Nothing.
            If UBound(List) = 0 And List(0) = Con Then
                List = Nothing
                Exit Sub
            Else
                For i = Num To UBound(List) - 1
                    List(i) = List(i + 1)
                Next
                ReDim Preserve List(UBound(List) - 1)
            End If
            If FlgAll = False Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Removes indices Start through Final inclusive. With UBound 5, Start 1 and Final 2, elements
    ''' 3 to 5 move to 1 to 3, and the array is cut to UBound 3. A list of one element becomes
    ''' Nothing.
    ''' </summary>
    Public Sub DelIntRange(ByRef List() As Integer, ByVal Start As Integer, ByVal Final As Integer)
        Dim iNum As Integer

        If UBound(List) <= 0 Then
            List = Nothing
        Else
            For iNum = 0 To UBound(List) - Final - 1
                List(Start + iNum) = List(Final + iNum + 1)
            Next
            ReDim Preserve List(UBound(List) - (Final - Start + 1))
        End If
    End Sub

    ''' <summary>
    ''' Same removal as DelBool, for Long.
    ''' </summary>
    Public Sub DelLng(ByRef List() As Long, ByVal Num As Integer)
        Dim i As Integer

        If UBound(List) <= 0 Then
            List = Nothing
        Else
            For i = Num To UBound(List) - 1
                List(i) = List(i + 1)
            Next
            ReDim Preserve List(UBound(List) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Same content removal as DelIntContent, for Long.
    ''' </summary>
    Public Sub DelLngContent(ByRef List() As Long, ByVal Con As Long, Optional ByVal FlgAll As Boolean = False)
        Dim i As Integer
        Dim Num As Integer

        Do While True
            Num = -1
            For i = 0 To UBound(List)
                If List(i) = Con Then
                    Num = i
                    Exit For
                End If
            Next
            If Num = -1 Then Exit Do

            If UBound(List) = 0 And List(0) = Con Then
                List = Nothing
                Exit Sub
            Else
                For i = Num To UBound(List) - 1
                    List(i) = List(i + 1)
                Next
                ReDim Preserve List(UBound(List) - 1)
            End If
            If FlgAll = False Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Same removal as DelBool, for Single.
    ''' </summary>
    Public Sub DelSng(ByRef List() As Single, ByVal Num As Integer)
        Dim i As Integer

        If UBound(List) <= 0 Then
            List = Nothing
        Else
            For i = Num To UBound(List) - 1
                List(i) = List(i + 1)
            Next
            ReDim Preserve List(UBound(List) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Same removal as DelBool, for Double.
    ''' </summary>
    Public Sub DelDbl(ByRef List() As Double, ByVal Num As Integer)
        Dim i As Integer

        If UBound(List) <= 0 Then
            List = Nothing
        Else
            For i = Num To UBound(List) - 1
                List(i) = List(i + 1)
            Next
            ReDim Preserve List(UBound(List) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Same removal as DelBool, for String.
    ''' </summary>
    Public Sub DelStr(ByRef List() As String, ByVal Num As Integer)
        Dim i As Integer

        If UBound(List) <= 0 Then
            List = Nothing
        Else
            For i = Num To UBound(List) - 1
                List(i) = List(i + 1)
            Next
            ReDim Preserve List(UBound(List) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Same range removal as DelIntRange, for String.
    ''' </summary>
    Public Sub DelStrRange(ByRef List() As String, ByVal Start As Integer, ByVal Final As Integer)
        Dim iNum As Integer

        If UBound(List) <= 0 Then
            List = Nothing
        Else
            For iNum = 0 To UBound(List) - Final - 1
                List(Start + iNum) = List(Final + iNum + 1)
            Next
            ReDim Preserve List(UBound(List) - (Final - Start + 1))
        End If
    End Sub

    ''' <summary>
    ''' Same content removal as DelIntContent, comparing strings with the = operator.
    ''' </summary>
    Public Sub DelStrContent(ByRef List() As String, ByVal St As String, Optional ByVal FlgAll As Boolean = False)
        Dim i As Integer
        Dim Num As Integer

        Do While True
            Num = -1
            For i = 0 To UBound(List)
                If List(i) = St Then
                    Num = i
                    Exit For
                End If
            Next
            If Num = -1 Then Exit Do

            If UBound(List) = 0 And List(0) = St Then
                List = Nothing
                Exit Sub
            Else
                For i = Num To UBound(List) - 1
                    List(i) = List(i + 1)
                Next
                ReDim Preserve List(UBound(List) - 1)
            End If
            If FlgAll = False Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Removes only the first element that matches the Like pattern St, where *, ? and # act as
    ''' wildcards; the pattern is the argument and the elements are the text.
    ''' </summary>
    Public Sub DelStrContentWild(ByRef List() As String, ByRef St As String)
        Dim i As Integer
        Dim Num As Integer

        Num = -1
        For i = 0 To UBound(List)
            If List(i) Like St Then
                Num = i
                Exit For
            End If
        Next
        If Num = -1 Then Exit Sub

        If UBound(List) = 0 And List(0) Like St Then
            List = Nothing
            Exit Sub
        Else
            For i = Num To UBound(List) - 1
                List(i) = List(i + 1)
            Next
            ReDim Preserve List(UBound(List) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Looks up a key in text such as "w=3,h=4", so Pl "h" returns "4". Empty items and items
    ''' without "=" are skipped, and the first match wins. Only the part between the first and
    ''' second "=" is returned. A missing key and an empty value both give "".
    ''' </summary>
    Public Function GetTextParam(ByRef Txt As String, ByVal Pl As String, Optional ByVal Dlm As String = ",") As String
        Dim i As Integer
        Dim sAry() As String
        Dim sRes() As String

        If Txt = "" Then
            GetTextParam = ""
            Exit Function
        End If

        sAry = Split(Txt, Dlm)
        For i = 0 To UBound(sAry)
            If sAry(i) <> "" Then
                sRes = Split(sAry(i), "=")
                If sRes(0) = Pl Then
                    If UBound(sRes) >= 1 Then
                        GetTextParam = sRes(1) : Exit Function
                    End If
                End If
            End If
        Next
        GetTextParam = ""
    End Function

    ''' <summary>
    ''' Returns the index of the first exact match, or -1, including when List is Nothing.
    ''' </summary>
    Public Function HaveStr(ByRef List() As String, ByRef ss As String) As Integer
        If IsNothing(List) = True Then
            HaveStr = -1 : Exit Function
        End If
        Return Array.IndexOf(List, ss)
    End Function

    ''' <summary>
    ''' Each element is tested as text against the pattern ss; the first matching index is returned,
    ''' or -1.
    ''' </summary>
    Public Function HaveStrWild(ByVal List() As String, ByVal ss As String) As Integer
        Dim i As Integer

        If IsNothing(List) = True Then
            HaveStrWild = -1 : Exit Function
        End If
        For i = 0 To UBound(List)
            If List(i) Like ss Then
                HaveStrWild = i : Exit Function
            End If
        Next
        HaveStrWild = -1
    End Function

    ''' <summary>
    ''' Reverses the roles used in HaveStrWild: each element is a pattern and ss is the text, so
    ''' {"img*","*.txt"} with "a.txt" returns 1.
    ''' </summary>
    Public Function HaveStrWildList(ByVal List() As String, ByVal ss As String) As Integer
        Dim i As Integer

        If IsNothing(List) = True Then
            HaveStrWildList = -1 : Exit Function
        End If
        For i = 0 To UBound(List)
            If ss Like List(i) Then
                HaveStrWildList = i : Exit Function
            End If
        Next
        HaveStrWildList = -1
    End Function

    ''' <summary>
    ''' Evaluates a boolean expression such as "A&amp;(B|C)" over List. The string is tokenised with
    ''' mStr.Get_Token, and each name becomes "T" when present in List or "F" when absent, giving
    ''' for example "T&amp;(F|T)". The result is True only when CommonMath.Compare returns True for
    ''' that joined string.
    ''' </summary>
    Public Function HaveStrLogic(ByVal List() As String, ByVal ss As String) As Boolean
        Dim i As Integer
        Dim StrList() As String

        If IsNothing(List) = True Then
            Return False
        End If

        StrList = mStr.Get_Token(ss, "()&|", True, False, True, False, "(", ")", 1)
        For i = 0 To UBound(StrList)
            ' Single-character tokens that are brackets, & or | are kept unchanged as the
            ' operators of the expression.
            If StrList(i) Like "[()&|]" Then

            Else
                If Array.IndexOf(List, StrList(i)) <> -1 Then
                    StrList(i) = "T"
                Else
                    StrList(i) = "F"
                End If
            End If
        Next
        If CommonMath.Compare(Join(StrList, "")) = True Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns the index of the first item equal to ss among the Dlm-separated items, starting at
    ''' Ofs, or -1. For example, "a,b,a" with Ofs 1 returns 2.
    ''' </summary>
    Public Function HaveText(ByRef Txt As String, ByVal ss As String, Optional ByVal Dlm As String = ",", Optional ByVal Ofs As Integer = 0) As Long
        Dim i As Integer
        Dim sAry() As String

        sAry = Split(Txt, Dlm)
        For i = Ofs To UBound(sAry)
            If sAry(i) = ss Then
                HaveText = i
                Exit Function
            End If
        Next
        HaveText = -1
    End Function

    ''' <summary>
    ''' Same search as HaveText, but each item is matched against ss as a Like pattern.
    ''' </summary>
    Public Function HaveTextWild(ByRef Txt As String, ByVal ss As String, Optional ByVal Dlm As String = ",", Optional ByVal Ofs As Integer = 0) As Long
        Dim i As Integer
        Dim sAry() As String

        sAry = Split(Txt, Dlm)
        For i = Ofs To UBound(sAry)
            If sAry(i) Like ss Then
                HaveTextWild = i : Exit Function
            End If
        Next
        HaveTextWild = -1
    End Function

End Module
