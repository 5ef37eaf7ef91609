''' <summary>
''' Builds lists of merge fields and merge tables by querying the ACT_COLUMNS and ACT_TABLES
''' metadata tables through ACTData.GetDataTable, using a connection string the caller supplies.
''' GetMergeFields reads the column rows for one view name, ordered by display name, and wraps each
''' in an ObjectMergeField. That field's value is the column part of PHYSICAL_COLUMN and its table
''' is "TBL_" plus the entity name. GetMergeTables reads the table rows that have a display name,
''' drops view names found in fixed lists or starting with certain prefixes, and returns ObjectNamed
''' items for the rest. The two methods share no state and can be called in any order.
''' </summary>
Public Class MergeFields
    Public Shared Function GetMergeFields(ByVal EntityName As String, _
                                                 ByVal lShowColumnNames As Boolean, ByVal isMyRecord As Boolean, ByVal ConnectString As String) As ArrayList


        Dim dt As DataTable = New DataTable("ACT_COLUMNS")
        Dim strWhere As String = String.Empty

        ' Each single quote in the entity name is doubled so the name stays inside the SQL string
        ' literal, e.g. O'Hara becomes O''Hara.
        strWhere = "SELECT * FROM ACT_COLUMNS WHERE (PROVIDER_VIEWNAME = '" & Replace(EntityName, "'", "''") & "') ORDER BY DISPLAYNAME "
        dt = ACTData.GetDataTable(ConnectString, strWhere, "ACT_COLUMNS")
        ' An unknown view and a view with no columns both give zero rows, so they raise the same
        ' exception, and it propagates to the caller.
        If dt.Rows.Count = 0 Then Throw New System.Exception(EntityName & " table does not exist or has no fields.")

        Dim objMergeFields As ArrayList = New ArrayList

        For Each dr As DataRow In dt.Rows
            Dim strKey As String = Nothing
            Dim strVal As String = Nothing
            Dim strAlias As String = Nothing

            ' Keeps the text after the first dot, so "CONTACT.FIRSTNAME" gives "FIRSTNAME"; with
            ' no dot IndexOf returns -1, the start index becomes 0 and the whole value is kept.
            strVal = dr("PHYSICAL_COLUMN").ToString.Substring(dr("PHYSICAL_COLUMN").ToString.IndexOf(".") + 1)
            ' Three user-name columns are renamed here, and the new name is then used for the
            ' field's value, column name and bracketed label.
            Select Case strVal
                Case "CREATEUSERID_NAME"
                    strVal = "CREATEUSERNAME"
                Case "MANAGEUSERID_NAME"
                    strVal = "MANAGERUSERNAME"
                Case "EDITUSERID_NAME"
                    strVal = "EDITUSERNAME"
            End Select
            ' Both the label text and the column-name argument come from DISPLAYNAME; a null
            ' DISPLAYNAME makes CStr throw.
            Dim strDisplayName As String = CStr(dr("DISPLAYNAME"))
            Dim strColumnName As String = CStr(dr("DISPLAYNAME"))

            ' The alias stays Nothing when FUNCTIONCOLUMN is null.
            If Not IsDBNull(dr("FUNCTIONCOLUMN")) Then strAlias = CStr(dr("FUNCTIONCOLUMN"))

            If dr("PHYSICAL_COLUMN").ToString.Contains("BUSINESS_STATE") Then
                strKey = ""
            End If

            ' isMyRecord adds the "MY:" prefix and lShowColumnNames appends the bracketed source,
            ' so "First Name" from CONTACT.FIRSTNAME with both flags set becomes "MY:First Name
            ' [CONTACT.FIRSTNAME]".
            If isMyRecord Then
                If lShowColumnNames Then
                    objMergeFields.Add(New CytaRo.Objects.ObjectMergeField(strVal, "MY:" & strDisplayName & " [" & EntityName & "." & strVal & "]", strVal, strColumnName, strAlias, "TBL_" & EntityName))
                Else
                    objMergeFields.Add(New CytaRo.Objects.ObjectMergeField(strVal, "MY:" & strDisplayName, strVal, strColumnName, strAlias, "TBL_" & EntityName))
                End If
            Else
                If lShowColumnNames Then
                    objMergeFields.Add(New CytaRo.Objects.ObjectMergeField(strVal, strDisplayName & " [" & EntityName & "." & strVal & "]", strVal, strColumnName, strAlias, "TBL_" & EntityName))
                Else
                    objMergeFields.Add(New CytaRo.Objects.ObjectMergeField(strVal, strDisplayName, strVal, strColumnName, strAlias, "TBL_" & EntityName))
                End If
            End If
        Next

        Return objMergeFields
    End Function

    Public Shared Function GetMergeTables(ByVal ConnectString As String) As ArrayList
        Try
            Dim mreturn As New ArrayList

            Dim dt As DataTable = New DataTable("ACT_COLUMNS")
            Dim strWhere As String = String.Empty

            ' Rows with a null DISPLAYNAME are excluded in SQL, so the CStr call on DISPLAYNAME
            ' below does not meet a DBNull.
            strWhere = "SELECT DISPLAYNAME, ISDISPLAYED, PROVIDER_VIEWNAME, VIEWNAME FROM ACT_TABLES WHERE (NOT (DISPLAYNAME IS NULL)) ORDER BY DISPLAYNAME"
            dt = ACTData.GetDataTable(ConnectString, strWhere, "ACT_COLUMNS")
            For Each dr As DataRow In dt.Rows
                Dim objNamed As CytaRo.Objects.ObjectNamed
                Dim sflag As String
                ' View names are upper-cased, so the Case lists and prefix tests match regardless
                ' of the stored case.
                Dim strViewName As String = dr("PROVIDER_VIEWNAME").ToString.ToUpper
                Select Case strViewName
                    Case "ACCESSOR"
                        Continue For
                    ' Case branches with no body let metadata, sync and the listed system views
                    ' fall out of the Select without being added.
                    Case "ACT_COLUMNS", "ACT_DATABASE_CONFIG", "ACT_FOREIGN_KEYS", "ACT_LOCALSTRING", "ACT_PRIMARY_KEYS", _
                            "ACT_TABLES"
                    Case "SYNC_DATABASE", "SYNC_DBMAP_INFORMATION", "SYNC_DBMAP_INFORMATION_HISTORY", "SYNC_DBMAP_SESSION", _
                        "SYNC_LOG_ADD", "SYNC_LOG_DELETE", "SYNC_LOG_EXCEPTION", "SYNC_LOG_FILE", "SYNC_LOG_UPDATE", _
                        "SYNC_SUBSCRIPTION", "SYNCSET", "SYNCSET_ACCESSOR"
                    Case "ACTIVITY_TYPE", "TOOLKITEXTENDED_ACTV", "GALLANEX_RELATION", "HISTORY_TYPE", "LOGON_HISTORY", "MY_RECORD_CONTACT", _
                            "PICKLIST", "PICKLIST_ITEM", "PROCESS", "STAGE", "PRODUCT", "RESOURCE", "SECONDARY_CONTACT", "TEAM", "TEAM_USER", "USER"
                    Case Else
                        ' Views whose names start with these four prefixes are skipped in the same
                        ' way as ACCESSOR.
                        If strViewName.StartsWith("CONTACT_") OrElse strViewName.StartsWith("COMPANY_") OrElse _
                           strViewName.StartsWith("GROUP_") OrElse strViewName.StartsWith("OPPORTUNITY_") Then
                            Continue For
                        End If
                        sflag = ""
                        ' The display name serves as both the item's value and its shown name.
                        objNamed = New CytaRo.Objects.ObjectNamed(dr("DISPLAYNAME"), CStr(dr("DISPLAYNAME")))
                        If Not mreturn.Contains(objNamed) Then
                            mreturn.Add(objNamed)
                        End If
                End Select
            Next
            Return mreturn
        Catch ex As Exception
            LogError.Write(ex, "GetCustomTableMergeFields")
        End Try
        ' Nothing is returned only after an exception has been caught and logged.
        Return Nothing
    End Function
End Class
