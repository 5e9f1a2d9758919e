''' <summary>
''' Computes sort permutations: each Get_ function takes an array and returns the original indices
''' of its elements in ascending or descending value order, leaving the values where they are,
''' except Get_QuickSortInteger, whose Array.Sort also reorders the caller's array. Most of them use
''' a repeated selection scan with a Done array marking indices already placed, so they take
''' quadratic time. Sort_String builds on Get_SortString to return the strings themselves in sorted
''' order. The functions share no state and can be called in any order.
''' </summary>
Module CommonSort
    ''' <summary>
    ''' The returned array holds original indices, so Z(0) is the position the smallest (or, when
    ''' descending, the largest) value had.
    ''' </summary>
    Function Get_QuickSortInteger(ByVal List() As Integer, ByVal Dir As SortOrder) As Integer()
        Dim i As Integer
        Dim Z(UBound(List)) As Integer
        For i = 0 To UBound(List)
            Z(i) = i
        Next
        ' Sorts the keys and carries the identity index array along, so Z ends up as the
        ' permutation. Because arrays are reference types, the caller's List is sorted in place
        ' too. Array.Sort is not stable, so the order of equal values is not fixed.
        Array.Sort(List, Z)
        If Dir = SortOrder.Descending Then
            ' Reversing the finished ascending index array gives descending order without a second
            ' sort.
            Array.Reverse(Z)
        End If
        Return Z
    End Function
    ''' <summary>
    ''' Each pass scans every index not yet marked Done and takes the smallest (or largest) value
    ''' into slot C. This costs n*(n+1)/2 comparisons.
    ''' </summary>
    Function Get_SortInteger(ByVal List() As Integer, ByVal Dir As SortOrder) As Integer()
        Dim Done() As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim C As Integer
        Dim K As Integer
        Dim V As Integer
        Dim N As Integer
        Dim Z() As Integer


        C = 0
        ' A Nothing array returns Nothing. An empty array gives UBound -1, so it yields an empty
        ' result.
        If IsNothing(List) Then
            Get_SortInteger = Nothing
            Exit Function
        End If
        ' Done and Z match List in size. Every pass places exactly one index, so after n passes Z
        ' is a full permutation.
        ReDim Done(UBound(List))
        ReDim Z(UBound(List))
        If Dir = SortOrder.Ascending Then
            V = Integer.MinValue
            For J = 0 To UBound(List)
                N = Integer.MaxValue
                I = -1
                For K = 0 To UBound(List)
                    If (Not Done(K)) And (I = -1 Or List(K) < N) Then
                        I = K
                        N = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                V = N
                C = C + 1
            Next
        Else
            N = Integer.MaxValue
            For J = 0 To UBound(List)
                V = Integer.MinValue
                I = -1
                For K = 0 To UBound(List)
                    ' Not binds tighter than And here. The strict < again keeps equal values in
                    ' their original order, so {5,2,5} descending gives {0,2,1}.
                    If Not Done(K) And (I = -1 Or V < List(K)) Then
                        I = K
                        V = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                N = V
                C = C + 1
            Next
        End If
        Get_SortInteger = Z
    End Function
    ''' <summary>
    ''' Same selection scan as Get_SortInteger, with Long values. The returned indices are still
    ''' Integer.
    ''' </summary>
    Function Get_SortLong(ByVal List() As Long, ByVal Dir As SortOrder) As Integer()
        Dim Done() As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim C As Integer
        Dim K As Integer
        Dim V As Long
        Dim N As Long
        Dim Z() As Integer


        C = 0
        If IsNothing(List) Then
            Get_SortLong = Nothing
            Exit Function
        End If
        ReDim Done(UBound(List))
        ReDim Z(UBound(List))
        If Dir = SortOrder.Ascending Then
            V = Long.MinValue
            For J = 0 To UBound(List)
                N = Long.MaxValue
                I = -1
                For K = 0 To UBound(List)
                    If (Not Done(K)) And (I = -1 Or List(K) < N) Then
                        I = K
                        N = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                V = N
                C = C + 1
            Next
        Else
            N = Long.MaxValue
            For J = 0 To UBound(List)
                V = Long.MinValue
                I = -1
                For K = 0 To UBound(List)
                    If Not Done(K) And (I = -1 Or V < List(K)) Then
                        I = K
                        V = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                N = V
                C = C + 1
            Next
        End If
        Get_SortLong = Z
    End Function
    Function Get_SortDouble(ByVal List() As Double, ByVal Dir As SortOrder) As Integer()
        Dim Done() As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim C As Integer
        Dim K As Integer
        Dim V As Double
        Dim N As Double
        Dim Z() As Integer


        C = 0
        If IsNothing(List) Then
            Get_SortDouble = Nothing
            Exit Function
        End If
        ReDim Done(UBound(List))
        ReDim Z(UBound(List))
        If Dir = SortOrder.Ascending Then
            V = Double.MinValue
            For J = 0 To UBound(List)
                N = Double.MaxValue
                I = -1
                For K = 0 To UBound(List)
                    ' A comparison with NaN is always False. So a NaN is chosen only when it is
                    ' the first undone index reached in a pass.
                    If (Not Done(K)) And (I = -1 Or List(K) < N) Then
                        I = K
                        N = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                V = N
                C = C + 1
            Next
        Else
            N = Double.MaxValue
            For J = 0 To UBound(List)
                V = Double.MinValue
                I = -1
                For K = 0 To UBound(List)
                    If Not Done(K) And (I = -1 Or V < List(K)) Then
                        I = K
                        V = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                N = V
                C = C + 1
            Next
        End If
        Get_SortDouble = Z
    End Function
    ''' <summary>
    ''' Same selection scan for strings. The comparisons follow the module's Option Compare setting,
    ''' and Nothing compares as an empty string.
    ''' </summary>
    Function Get_SortString(ByVal List() As String, ByVal Dir As SortOrder) As Integer()
        Dim Done() As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim C As Integer
        Dim K As Integer
        Dim V As String
        Dim N As String
        Dim Z() As Integer


        C = 0
        If IsNothing(List) Then
            Get_SortString = Nothing
            Exit Function
        End If
        ReDim Done(UBound(List))
        ReDim Z(UBound(List))
        If Dir = SortOrder.Ascending Then
            For J = 0 To UBound(List)
                N = Nothing
                I = -1
                For K = 0 To UBound(List)
                    ' With <= the later of two equal strings wins. For example, {"b","a","b"}
                    ' ascending gives {1,2,0}, so equal strings come out in reverse of their
                    ' original order.
                    If Not Done(K) And (I = -1 Or (List(K) <= N)) Then
                        I = K
                        N = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                C = C + 1
            Next
        Else
            For J = 0 To UBound(List)
                V = Nothing
                I = -1
                For K = 0 To UBound(List)
                    ' The descending pass also uses <=, so the last of equal strings is taken
                    ' first here as well.
                    If Not Done(K) And (I = -1 Or (V <= List(K))) Then
                        I = K
                        V = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                C = C + 1
            Next
        End If
        Get_SortString = Z
    End Function
    ''' <summary>
    ''' Same selection scan for dates. List is ByRef, but it is only read.
    ''' </summary>
    Function Get_SortDate(ByRef List() As Date, ByVal Dir As SortOrder) As Integer()
        Dim Done() As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim C As Integer
        Dim K As Integer
        Dim V As Date
        Dim N As Date
        Dim Z() As Integer


        C = 0
        If IsNothing(List) Then
            Get_SortDate = Nothing
            Exit Function
        End If
        ReDim Done(UBound(List))
        ReDim Z(UBound(List))
        If Dir = SortOrder.Ascending Then
            V = DateTime.MinValue
            For J = 0 To UBound(List)
                N = DateTime.MaxValue
                I = -1
                For K = 0 To UBound(List)
                    If (Not Done(K)) And (I = -1 Or List(K) < N) Then
                        I = K
                        N = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                V = N
                C = C + 1
            Next
        Else
            N = DateTime.MaxValue
            For J = 0 To UBound(List)
                V = DateTime.MinValue
                I = -1
                For K = 0 To UBound(List)
                    If Not Done(K) And (I = -1 Or V < List(K)) Then
                        I = K
                        V = List(K)
                    End If
                Next
                Z(C) = I
                Done(I) = True
                N = V
                C = C + 1
            Next
        End If
        Get_SortDate = Z
    End Function
    ''' <summary>
    ''' Returns a new array of the strings in sorted order, and returns Nothing for a Nothing input.
    ''' </summary>
    Function Sort_String(ByVal List() As String, ByVal Dir As SortOrder) As String()
        Dim Slist() As String = Nothing
        If IsNothing(List) Then Return Slist
        Dim Idx As Integer() = Get_SortString(List, Dir)
        ' Slist is sized from the index array, so an empty input gives an empty result.
        ReDim Slist(UBound(Idx))
        For i As Integer = 0 To UBound(Idx)
            Slist(i) = List(Idx(i))
        Next
        Return Slist
    End Function
End Module
