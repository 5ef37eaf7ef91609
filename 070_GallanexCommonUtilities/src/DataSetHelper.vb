' Builds a one-column table of the distinct values of a column. It sorts the source rows on that
' column and keeps each value that differs from the one kept just before it, with ColumnEqual
' deciding sameness. The ds field is set only by the constructors.
Imports System.Windows.Forms
Imports System.Data
Imports System.Runtime.Serialization.Formatters
Imports System.Resources
Imports System.Data.SqlClient

Public Class DataSetHelper

    Public ds As DataSet

#Region " Constructors "

    Sub New(ByVal DataSet As DataSet)
        MyBase.New()

        ds = DataSet

    End Sub

    Sub New()
        MyBase.New()

        ds = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' Returns a new table named TableName whose single column has the source column's name and
    ''' type. Duplicates are dropped only because the sorted rows put equal values next to each
    ''' other. Blank or whitespace-only strings are not added.
    ''' </summary>
    Public Function SelectDistinct(ByVal TableName As String, ByVal SourceTable As DataTable, ByVal FieldName As String) As DataTable

        Try

            Dim dt As New DataTable(TableName)


            dt.Columns.Add(FieldName, SourceTable.Columns(FieldName).DataType)

            Dim LastValue As Object = Nothing

            Dim dr As DataRow

            For Each dr In SourceTable.Select("", FieldName)
                If LastValue Is Nothing OrElse Not (ColumnEqual(LastValue, dr(FieldName))) Then

                    ' DBNull is kept as an empty string, which the String case then skips, so
                    ' nulls never reach the result.
                    LastValue = IIf(dr(FieldName) Is DBNull.Value, "", dr(FieldName))

                    If Not LastValue Is Nothing Then

                        Select Case LastValue.GetType.Name
                            Case "DateTime"
                                dt.Rows.Add(New Object() {LastValue})
                            Case "Int32"
                                dt.Rows.Add(New Object() {LastValue})
                            Case "String"
                                If Not (LastValue.trim = String.Empty) Then
                                    dt.Rows.Add(New Object() {LastValue})
                                End If
                            Case Else
                                dt.Rows.Add(New Object() {LastValue})
                        End Select

                    End If
                End If
            Next

            Return dt

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function

    Private Function ColumnEqual(ByVal A As Object, ByVal B As Object) As Boolean

        Try

            If A Is DBNull.Value And B Is DBNull.Value Then
                Return True
            End If
            If A Is DBNull.Value Or B Is DBNull.Value Then
                Return False
            End If

            ' Values of different runtime types count as unequal before any comparison, so an
            ' Int32 5 and an Int64 5 differ.
            If A.GetType() IsNot B.GetType() Then
                Return False
            End If

            Return (A = B)
        Catch ex As Exception
            Throw (ex)
        End Try

    End Function

End Class
