''' <summary>
''' Builds merge fields for a named entity from the column-catalog rows whose provider view name
''' equals the upper-cased entity name. It uses the same first-dot trimming and user-name renames as
''' the activity builder. When no catalog rows exist, it throws instead of returning an empty list.
''' addCUST prefixes "CUST_" only after the query, so the prefix shows in labels and the source tag
''' but never in the lookup.
''' </summary>
Public Class CustomSubEntity

    Public Shared Function GetCustomMergeFields(ByVal lShowColumnNames As Boolean, ByVal EntityName As String, ByVal ConnectString As String, ByVal addCUST As Boolean) As ArrayList

        Try

            Dim colName As String = String.Empty
            Dim selectCmd As String
            Dim dsACTTable As New DataTable("ACT_COLUMNS")
            selectCmd = String.Empty

            ' Both sides are upper-cased, so "opportunity product" in any casing is also looked up
            ' as PRODUCT_SERVICE.
            If EntityName.ToUpper = "Opportunity Product".ToUpper() Then
                EntityName = "PRODUCT_SERVICE"
            End If

            ' Doubling single quotes keeps an apostrophe inside the SQL literal; for example,
            ' "o'neil" becomes 'O''NEIL'.
            selectCmd = "SELECT  * " & _
                        "FROM      ACT_COLUMNS " & _
                        "WHERE     (PROVIDER_VIEWNAME = '" & EntityName.ToUpper.Replace("'", "''") & "') " & _
                        "ORDER BY DISPLAYNAME "

            dsACTTable = ACTData.GetDataTable(ConnectString, selectCmd, "ACT_COLUMNS")


            If dsACTTable.Rows.Count = 0 Then
                ' The message uses the name after the PRODUCT_SERVICE mapping but before any CUST_
                ' prefix.
                Throw New System.Exception(EntityName & " table does not exist or has no fields.")
            Else
                If addCUST Then
                    ' The variable keeps the caller's casing, so "Project" with addCUST becomes
                    ' "CUST_Project", while the query above used "PROJECT".
                    EntityName = "CUST_" & EntityName
                End If
                Dim allFields As New ArrayList
                For Each dr As DataRow In dsACTTable.Rows
                    If Not (dr("PHYSICAL_COLUMN") Is System.DBNull.Value) Then
                        colName = dr("PHYSICAL_COLUMN").ToString.Substring(dr("PHYSICAL_COLUMN").ToString.IndexOf(".") + 1)

                        Select Case colName
                            Case "CREATEUSERID_NAME"
                                colName = "CREATEUSERNAME"
                            Case "MANAGEUSERID_NAME"
                                colName = "MANAGERUSERNAME"
                            Case "EDITUSERID_NAME"
                                colName = "EDITUSERNAME"
                        End Select

                        ' Unlike the activity builder, ToString turns a DBNull DISPLAYNAME into an
                        ' empty label instead of throwing.
                        Dim displayName As String = dr("DISPLAYNAME").ToString
                        Dim preTextLabel As String = dr("DISPLAYNAME").ToString
                        Dim functionColumn As String = Nothing
                        If Not IsDBNull(dr("FUNCTIONCOLUMN")) Then functionColumn = dr("FUNCTIONCOLUMN")

                        If lShowColumnNames Then
                            allFields.Add(New Objects.ObjectMergeField(colName, displayName & " [" & EntityName & "." & colName & "]", colName, preTextLabel, functionColumn, EntityName))
                        Else
                            allFields.Add(New Objects.ObjectMergeField(colName, displayName, colName, preTextLabel, functionColumn, EntityName))
                        End If

                    End If
                Next
                Return allFields
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function


End Class
