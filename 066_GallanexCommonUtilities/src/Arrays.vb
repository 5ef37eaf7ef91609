Public Class Arrays
    ' pass in the list to sort, min, max index values and property to sort on
    Public Shared Sub SortObjectCol(ByVal List As ArrayList, ByVal min As Integer, ByVal max As Integer, propName As String)
        ' Bidirectional insertion sort of List(min) to List(max), both inclusive, ascending by
        ' the named property read through late binding. Values that can't be compared throw,
        ' and the error is logged with the list left partly sorted (callers bind it all the same).
        Dim PropValue As Object
        Try
            Do While min < max
                Dim i As Integer = min - 1
                Dim j As Integer = min + 1
                Dim k As Integer
                Do While j <= max
                    If CallByName(List(j - 1), propName, CallType.Get) > CallByName(List(j), propName, CallType.Get) Then
                        PropValue = List(j - 1)
                        k = j
                        Do
                            List(k - 1) = List(k)
                            k = k + 1
                            ' Exit Do skips the loop condition, so List(k) is never read past
                            ' max.
                            If k > max Then
                                Exit Do
                            End If
                        Loop While CallByName(List(k), propName, CallType.Get) < CallByName(PropValue, propName, CallType.Get)
                        List(k - 1) = PropValue
                        i = k - 1
                        j = k + 1
                    Else
                        j = j + 1
                    End If
                Loop
                ' If the forward pass moved nothing, i is still min - 1, max falls below min
                ' and the outer loop ends, so an already sorted range takes one pass.
                max = i - 1
                i = max + 1
                j = max - 1
                Do While j >= min
                    If CallByName(List(j + 1), propName, CallType.Get) < CallByName(List(j), propName, CallType.Get) Then
                        PropValue = List(j + 1)
                        k = j
                        Do
                            List(k + 1) = List(k)
                            k = k - 1
                            If k < min Then
                                Exit Do
                            End If
                        Loop While CallByName(List(k), propName, CallType.Get) > CallByName(PropValue, propName, CallType.Get)
                        List(k + 1) = PropValue
                        i = k + 1
                        j = k - 1
                    Else
                        j = j - 1
                    End If
                Loop
                min = i + 1
            Loop
        Catch ex As Exception
            LogError.Write(ex, "SortObjectCol: " & propName)
        End Try
    End Sub

End Class
