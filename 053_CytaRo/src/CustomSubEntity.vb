''' <summary>
''' Builds the merge fields for one entity from its column metadata in ACT_COLUMNS, read through
''' ACTData.GetDataTable. Each metadata row with a physical column becomes one ObjectMergeField, in
''' DISPLAYNAME order. An entity with no metadata rows raises an exception instead of returning an
''' empty list.
''' </summary>
Public Class CustomSubEntity
    Shared Function GetCustomMergeFields(ByVal lShowColumnNames As Boolean, ByVal EntityName As String, ByVal ConnectString As String, ByVal addCUST As Boolean) As ArrayList
        Dim retCustomSubItemTable As DataTable
        Try
            Dim DOTUser As String = String.Empty

            Dim selectCommand As String = String.Empty
            retCustomSubItemTable = New DataTable("ACT_COLUMNS")
            selectCommand = String.Empty

            ' Matched case-insensitively, so any casing of this name is queried as
            ' PRODUCT_SERVICE.
            If EntityName.ToUpper = "Opportunity Product".ToUpper Then
                EntityName = "PRODUCT_SERVICE"
            End If

            ' The name is uppercased and single quotes are doubled, so o'x goes into the literal
            ' as 'O''X'.
            selectCommand = "SELECT  * FROM      ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & EntityName.ToUpper.Replace("'", "''") & "') " _
            & "ORDER BY DISPLAYNAME "

            retCustomSubItemTable = ACTData.GetDataTable(ConnectString, selectCommand, "ACT_COLUMNS")
            If retCustomSubItemTable.Rows.Count = 0 Then
                Throw New Exception(EntityName & " table does not exist or has no fields.")
            End If
            ' The prefix is added after the query, so it changes the fields' labels and entity but
            ' not which rows are read.
            If addCUST Then
                EntityName = "CUST_" & EntityName
            End If
            Dim custMergeFields As New ArrayList
            For Each dr As DataRow In retCustomSubItemTable.Rows
                ' Rows with a null PHYSICAL_COLUMN are skipped, so the list can still be empty.
                If dr("PHYSICAL_COLUMN") IsNot System.DBNull.Value Then
                    Dim sPhysicalColumn As String = Nothing
                    Dim FieldName As String = Nothing
                    Dim DisplayName As String = Nothing
                    Dim FunctionName As String = Nothing
                    ' Keeps the text after the first dot: A.B gives B, A.B.C gives B.C, and a
                    ' value without a dot stays whole because IndexOf returns -1.
                    sPhysicalColumn = dr("PHYSICAL_COLUMN").ToString.Substring(dr("PHYSICAL_COLUMN").ToString.IndexOf(".") + 1)

                    Select Case sPhysicalColumn
                        Case "CREATEUSERID_NAME"
                            sPhysicalColumn = "CREATEUSERNAME"
                        Case "MANAGEUSERID_NAME"
                            sPhysicalColumn = "MANAGERUSERNAME"
                        Case "EDITUSERID_NAME"
                            sPhysicalColumn = "EDITUSERNAME"
                    End Select

                    DisplayName = dr("DISPLAYNAME").ToString
                    FieldName = dr("DISPLAYNAME").ToString
                    If Not IsDBNull(dr("FUNCTIONCOLUMN")) Then FunctionName = CStr(dr("FUNCTIONCOLUMN"))
                    ' For display name Phone, column PHONE and entity CUST_X, the label becomes
                    ' Phone [CUST_X.PHONE].
                    If lShowColumnNames Then
                        custMergeFields.Add(New Objects.ObjectMergeField(sPhysicalColumn, DisplayName & " [" & EntityName & "." & sPhysicalColumn & "]", sPhysicalColumn, FieldName, FunctionName, EntityName))
                    Else
                        custMergeFields.Add(New Objects.ObjectMergeField(sPhysicalColumn, DisplayName, sPhysicalColumn, FieldName, FunctionName, EntityName))
                    End If

                End If
            Next
            Return custMergeFields
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
