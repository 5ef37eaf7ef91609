''' <summary>
''' Builds a one-column table of the distinct values of a field. SelectDistinct sorts the source
''' rows by that field, walks them in order and adds a value only when it differs from the previous
''' one, using ColumnEqual to compare. SelectDistinct works only on the table passed in; the
''' constructors store the ds field or set it to Nothing.
''' </summary>
Public Class DataSetHelper
    Public ds As DataSet
    Public Sub New(ByVal DataSet As DataSet)
        ds = DataSet
    End Sub
    Public Sub New()
        ds = Nothing
    End Sub

    Public Function SelectDistinct(ByVal TableName As String, ByVal SourceTable As DataTable, ByVal FieldName As String) As DataTable
        Try
            Dim dt As New DataTable(TableName)
            ' FieldName must name a column of SourceTable; the new column copies its data type.
            dt.Columns.Add(FieldName, SourceTable.Columns(FieldName).DataType)
            Dim oTopic As Object = Nothing
            Dim r As DataRow
            ' Sorting first puts equal values next to each other, so comparing each row only with
            ' the last stored value removes duplicates.
            For Each r In SourceTable.Select("", FieldName)
                If (oTopic Is Nothing) OrElse (Not ColumnEqual(oTopic, r(FieldName))) Then
                    ' DBNull is mapped to an empty string, and blank or whitespace-only strings
                    ' are not added, so nulls never appear in the result.
                    oTopic = IIf(r(FieldName) Is DBNull.Value, "", r(FieldName))
                    If oTopic Is Nothing = False Then
                        Select Case oTopic.GetType().Name
                            Case "DateTime"
                                dt.Rows.Add(New Object() {oTopic})
                            Case "Int32"
                                dt.Rows.Add(New Object() {oTopic})
                            Case "String"
                                If Not oTopic.trim = String.Empty Then
                                    dt.Rows.Add(New Object() {oTopic})
                                End If
                            Case Else
                                dt.Rows.Add(New Object() {oTopic})
                        End Select
                    End If
                End If
            Next
            Return dt
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns True when both values are DBNull and False when only one is. Values of different
    ''' runtime types are never equal, so the Int32 value 1 and the Int64 value 1 compare as
    ''' different. Otherwise the result is VB's = comparison.
    ''' </summary>
    Private Function ColumnEqual(ByVal A As [Object], ByVal B As [Object]) As Boolean
        ' Compares two values to see if they are equal. Also compares DBNULL.Value.
        Try
            ' Handle the case where one of the vals is DBNull (as opposed to Null)
            If (A Is DBNull.Value) And (B Is DBNull.Value) Then
                Return True
                ' both are DBNull.Value
            End If

            If (A Is DBNull.Value) Or (B Is DBNull.Value) Then
                Return False
                ' only one is DBNull.Value
            End If

            If A.GetType() IsNot B.GetType() Then
                Return False
            End If

            Return A = B
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
