' Builds the DataSets this generic entity view shows by composing SQL SELECT, FROM, WHERE and
' ORDER text into the shared SQLCurrent* fields and running them through Data.SQL.getSQLDataSet.
' One function collects entity records that have a parent row in a given table, merging one query
' per chosen link table (contact, company, group, opportunity) into a single DataSet. The other
' two fetch entity links to contacts or to companies through a right outer join. When
' SQLSelectDistinct is set, all three collapse rows sharing one entity ID into a single row via
' MergeRows and key the table on its first column. On failure they log the SQL last built and
' return an empty DataSet.
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Interfaces
Imports Act.Shared
Imports Act.Shared.Globals
Imports Act.Shared.Extensions
Imports Act.Shared.Utilities
Imports Act.Win.Extensions
Imports Act.Win.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Forms
Imports Gallanex.Common.Forms.Results.Wizards
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.MessageToUser
Imports Gallanex.Common.Views.Classes
Imports Gallanex.UI.Designer
Imports Gallanex.UI.Designer.Classes
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Ribbon
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine
Imports System.Windows.Forms
Imports Act.Framework.Classes.ProcessingClasses
Imports Act.UI.Core
Imports System.Drawing

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "Private function to get dataset RefreshDataSetCustomParent"

    ''' <summary>
    ''' Each Boolean flag adds one query joining the entity to its parent table and to that flag's
    ''' link table. WhereStringForOneRecord, when not empty, is joined with " AND ", so it must be a
    ''' bare predicate with no leading WHERE or AND.
    ''' </summary>
    Private Function RefreshDataSetCustomParent(ByVal WhereStringForOneRecord As String, ByVal ParentTableName As String, ByVal lGetContact As Boolean, _
                                                ByVal lGetCompany As Boolean, ByVal lGetGroup As Boolean, ByVal lGetOpportunities As Boolean) As DataSet
        Try
            'This function refresh the dataset based on select and where statement to get the contacts companies and gourps that have specific parent
            SQLCurrentOrder = SQLSortStringfromGridExforParent(ParentTableName)
            ' Every branch below reuses this SELECT and the ORDER above; only FROM and WHERE
            ' change per link table.
            SQLCurrentSelect = SQLSelectStringfromGridEx(ParentTableName)
            SQLCurrentFrom = "FROM " & " [" & EntityName & "], [" & ParentTableName & "] "
            SQLCurrentWhere = " [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]"
            ' Each enabled branch below replaces these FROM/WHERE values; they stay in the fields
            ' only when no flag is set.
            SQLCurrentFrom = "FROM " & " [" & EntityName & "], [" & ParentTableName & "], " & "COMPANY_" & EntityName & " "
            SQLCurrentWhere = " [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID] AND [" & EntityName & "].[" & EntityName & "ID] = [COMPANY_" & EntityName & "].[" & EntityName & "ID]"
            Try
                Dim dsResults As New DataSet
                ' Added first so it is Tables(0), the table the distinct and primary-key steps
                ' work on; DataSet.Merge joins incoming tables that have the same name.
                dsResults.Tables.Add("EntityItems")
                ' Example with EntityName "PROJECT" and ParentTableName "CLIENT": FROM [PROJECT]
                ' INNER JOIN CLIENT ON [PROJECT].[ParentEntityID] = [CLIENT].[CLIENTID] INNER JOIN
                ' [CONTACT_PROJECT] ON [PROJECT].[PROJECTID] = [CONTACT_PROJECT].[PROJECTID].
                ' Names are used as given here, spaces included.
                If lGetContact = True Then
                    'Merge CONTACTS
                    SQLCurrentFrom = "FROM " & " [" & EntityName & "] " & " INNER JOIN " & ParentTableName & " ON " & "[" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]" & " INNER JOIN " & "[CONTACT_" & EntityName & "] ON " & "[" & EntityName & "].[" & EntityName & "ID] = [CONTACT_" & EntityName & "].[" & EntityName & "ID]"
                    ' Rows with an empty ParentEntityID are dropped. The WHERE also repeats the
                    ' join condition.
                    SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '') AND  " & "[" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]"
                    If WhereStringForOneRecord <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord
                    End If
                    Try
                        ' A failed query is logged under its own tag and skipped, so the remaining
                        ' link tables still merge and the caller can get a partial result.
                        dsResults.Merge(Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder))
                    Catch ex As Exception
                        LogError.Write(ex, "CONTACT:RefreshDataSetCustomParent")
                    End Try

                End If
                ' Same shape as the contact branch, joining the COMPANY_ link table instead.
                If lGetCompany = True Then
                    'Merge COMPANIES
                    SQLCurrentFrom = "FROM " & " [" & EntityName & "] " & " INNER JOIN " & ParentTableName & " ON " & "[" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]" & " INNER JOIN " & "[COMPANY_" & EntityName & "] ON " & "[" & EntityName & "].[" & EntityName & "ID] = [COMPANY_" & EntityName & "].[" & EntityName & "ID]"
                    SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '') AND  " & "[" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]"
                    If WhereStringForOneRecord <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord
                    End If
                    Try
                        dsResults.Merge(Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder))
                    Catch ex As Exception
                        LogError.Write(ex, "COMPANY:RefreshDataSetCustomParent")
                    End Try
                End If
                ' Same shape, joining the GROUP_ link table.
                If lGetGroup = True Then
                    'Merge GROUPS
                    SQLCurrentFrom = "FROM " & " [" & EntityName & "] " & " INNER JOIN " & ParentTableName & " ON " & "[" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]" & " INNER JOIN " & "[GROUP_" & EntityName & "] ON " & "[" & EntityName & "].[" & EntityName & "ID] = [GROUP_" & EntityName & "].[" & EntityName & "ID]"
                    SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '') AND  " & "[" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]"
                    If WhereStringForOneRecord <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord
                    End If
                    Try
                        dsResults.Merge(Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder))
                    Catch ex As Exception
                        LogError.Write(ex, "GROUP:RefreshDataSetCustomParent")
                    End Try
                End If

                ' Same shape, joining the OPPORTUNITY_ link table.
                If lGetOpportunities = True Then
                    'Merge OPPORTUNITIES
                    SQLCurrentFrom = "FROM " & " [" & EntityName & "] " & " INNER JOIN " & ParentTableName & " ON " & "[" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]" & " INNER JOIN " & "[OPPORTUNITY_" & EntityName & "] ON " & "[" & EntityName & "].[" & EntityName & "ID] = [OPPORTUNITY_" & EntityName & "].[" & EntityName & "ID]"
                    SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '') AND  " & "[" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]"
                    If WhereStringForOneRecord <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord
                    End If
                    Try
                        dsResults.Merge(Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder))
                    Catch ex As Exception
                        LogError.Write(ex, "OPPORTUNITY:RefreshDataSetCustomParent")
                    End Try
                End If


                ' The key column is named "<entity> <entity>ID", for example "PROJECT PROJECTID".
                ' The first row seen for a key stays. Each later row with that key is merged into
                ' the surviving row and queued for removal. Removal waits until the loop ends
                ' because taking rows out of a collection while For Each walks it breaks the
                ' enumeration.
                If SQLSelectDistinct = True Then
                    'Custom method to take just one occurrance of each DISTINCT CONTACT
                    Dim sKeyField As String = EntityName & " " & EntityName & "ID"
                    Dim lShow As Boolean
                    ' The progress window appears only above 1000 rows: 1000 rows run silently,
                    ' 1001 show the bar.
                    lShow = IIf(dsResults.Tables(0).Rows.Count > 1000, True, False)
                    Using x As New frmProgressBar
                        x.Text = "Collapsing Rows (Show one row per record is ON)"
                        If lShow Then
                            x.ProgressBar1.Maximum = dsResults.Tables(0).Rows.Count
                            x.Visible = True
                            x.Show()
                            x.Refresh()
                        End If
                        Dim ht As New Dictionary(Of String, String)
                        Dim drTodelete As New ArrayList
                        For Each r As DataRow In dsResults.Tables(0).Rows
                            If lShow Then
                                x.ProgressBar1.PerformStep()
                                ' DoEvents lets the progress window repaint while this loop holds
                                ' the UI thread.
                                Application.DoEvents()
                            End If
                            Dim s As String = r.Item(sKeyField).ToString
                            If ht.ContainsKey(s) Then
                                Dim drToMerge() As DataRow = Nothing
                                ' CONVERT to System.Guid means the key column must hold GUID
                                ' values, or Select throws. drToMerge(0) is taken as the row that
                                ' survives.
                                drToMerge = dsResults.Tables(0).Select("(  [" & EntityName & " " & EntityName & "ID] = CONVERT('" & s.ToString & "',System.Guid) )")
                                ' The merge is always called with "CONTACT" here, whichever link
                                ' table the row came from.
                                If drToMerge.Length > 0 Then MergeRows("CONTACT", drToMerge(0), r)
                                drTodelete.Add(r)
                            Else
                                ' Used as a set of keys already seen; the stored value is never
                                ' read.
                                ht.Add(s, s)
                            End If
                        Next
                        For Each r As DataRow In drTodelete
                            dsResults.Tables(0).Rows.Remove(r)
                        Next
                        ' Closed only if shown; the Using block disposes the form either way.
                        If lShow Then x.Close()
                    End Using
                End If

                ' Setting PrimaryKey throws if column 0 holds duplicates or nulls. That exception
                ' reaches the catch below, and the method then returns an empty DataSet.
                If SQLSelectDistinct = True Then
                    Dim _PK(0) As DataColumn
                    _PK(0) = dsResults.Tables(0).Columns(0)
                    dsResults.Tables(0).PrimaryKey = _PK
                End If

                Return dsResults
            Catch ex As Exception
                ' Logs with the SQL left in the fields, which is the last branch built, then falls
                ' through to the empty return.
                LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try

        Catch ex As Exception
            LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try

        ' Reached only after an exception. The returned DataSet has no tables.
        Return New DataSet
    End Function
#End Region

#Region "Private function to get dataset RefreshDataSetCustomContacts"

    ''' <summary>
    ''' CONTACT is inner-joined to the link table, and the entity table is then right-outer-joined
    ''' to it. Entity rows with no contact link come back with a null CONTACTID, and the WHERE
    ''' filter added below removes them.
    ''' </summary>
    Private Function RefreshDataSetCustomContacts(ByVal WhereString As String) As DataSet

        Try

            SQLCurrentOrder = SQLSortStringfromGridEx("CONTACT")
            SQLCurrentSelect = SQLSelectStringfromGridEx("CONTACT")

            'RIGHT OUTER JOIN
            ' to nhance performance have a where clause

            Dim sEntityTableAliased As String = EntityName.Replace(" ", "")
            ' Spaces are stripped and the name is cut to 27 characters. For example, "Service
            ' Agreement Item" gives "CONTACT_ServiceAgreementItem", which is 28 characters, so it
            ' becomes "CONTACT_ServiceAgreementIte". The entity table and ID column names are
            ' stripped of spaces but not truncated.
            Dim sContactTable As String = "CONTACT_" & EntityName.Replace(" ", "")
            If sContactTable.Length > 27 Then
                sContactTable = sContactTable.Substring(0, 27)
            End If
            SQLCurrentFrom = "FROM " & " CONTACT INNER JOIN " & sContactTable & " ON " & sContactTable & ".CONTACTID = CONTACT.CONTACTID " & " RIGHT OUTER JOIN " & sEntityTableAliased & " ON " & sContactTable & "." & sEntityTableAliased & "ID = " & sEntityTableAliased & "." & sEntityTableAliased & "ID "

            ' A non-empty result is extended with " AND ", so SQLWhereStringfromUI must return
            ' text that already begins with WHERE. An empty result gets its own WHERE below.
            SQLCurrentWhere = SQLWhereStringfromUI(WhereString)

            If SQLCurrentWhere = String.Empty Then
                SQLCurrentWhere = "WHERE CONTACT." & "CONTACTID is not null"
            Else
                SQLCurrentWhere = SQLCurrentWhere & " AND " & "CONTACT." & "CONTACTID is not null"
            End If
            Try
                Dim z As DataSet = Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)

                ' Same collapse as the parent query but without a progress window: rows after the
                ' first with the same entity ID are merged into it and then removed.
                If SQLSelectDistinct = True Then

                    'Custom method to take just one occurrance of each DISTINCT CONTACT

                    Dim sKeyField As String = EntityName & " " & EntityName & "ID"
                    Dim ht As New Dictionary(Of String, String)
                    Dim drTodelete As New ArrayList

                    For Each r As DataRow In z.Tables(0).Rows
                        Dim s As String = r.Item(sKeyField).ToString
                        If ht.ContainsKey(s) Then
                            Dim drToMerge() As DataRow = Nothing
                            drToMerge = z.Tables(0).Select("(  [" & EntityName & " " & EntityName & "ID] = CONVERT('" & s.ToString & "',System.Guid) )")
                            ' The surviving row is the first that Select finds for this key, and
                            ' the later duplicate's data is merged into it.
                            If drToMerge.Length > 0 Then MergeRows("CONTACT", drToMerge(0), r)
                            drTodelete.Add(r)
                        Else

                            ht.Add(s, s)
                        End If
                    Next
                    For Each r As DataRow In drTodelete
                        z.Tables(0).Rows.Remove(r)
                    Next
                End If


                If SQLSelectDistinct = True Then
                    Dim _PK(0) As DataColumn
                    _PK(0) = z.Tables(0).Columns(0)
                    z.Tables(0).PrimaryKey = _PK
                End If
                ' Returned whether or not the distinct collapse ran. Without it, the table has no
                ' primary key and may hold several rows per entity.
                Return z

            Catch ex As Exception
                ' A failed query or a failed collapse is logged with the SQL just built, and the
                ' method falls through to return an empty DataSet.
                LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try

        Catch ex As Exception
            LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try

        Return New DataSet
    End Function

#End Region

#Region "Private function to get dataset RefreshDataSetCustomCompanies"

    ''' <summary>
    ''' Mirrors the contact version with COMPANY and the COMPANY_ link table. Entity rows with no
    ''' company link are removed by the COMPANYID null filter.
    ''' </summary>
    Private Function RefreshDataSetCustomCompanies(ByVal WhereString As String) As DataSet

        Try

            SQLCurrentOrder = SQLSortStringfromGridEx("COMPANY")
            SQLCurrentSelect = SQLSelectStringfromGridEx("COMPANY")

            'RIGHT OUTER JOIN
            ' to nhance performance have a where clause

            Dim sEntityTableAliased As String = EntityName.Replace(" ", "")
            ' Despite its name, this variable holds the company link table name. It gets the same
            ' space stripping and 27-character cut as the contact version.
            Dim sContactTable As String = "COMPANY_" & EntityName.Replace(" ", "")
            If sContactTable.Length > 27 Then
                sContactTable = sContactTable.Substring(0, 27)
            End If
            SQLCurrentFrom = "FROM " & " COMPANY INNER JOIN " & sContactTable & " ON " & sContactTable & ".COMPANYID = COMPANY.COMPANYID " & " RIGHT OUTER JOIN " & sEntityTableAliased & " ON " & sContactTable & "." & sEntityTableAliased & "ID = " & sEntityTableAliased & "." & sEntityTableAliased & "ID "

            ' As in the contact version, a non-empty result must already start with WHERE, because
            ' only " AND " is added to it.
            SQLCurrentWhere = SQLWhereStringfromUI(WhereString)

            If SQLCurrentWhere = String.Empty Then
                SQLCurrentWhere = "WHERE COMPANY." & "COMPANYID is not null"
            Else
                SQLCurrentWhere = SQLCurrentWhere & " AND " & "COMPANY." & "COMPANYID is not null"
            End If
            Try
                Dim z As DataSet = Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)

                If SQLSelectDistinct = True Then

                    'Custom method to take just one occurrance of each DISTINCT COMPANY

                    Dim sKeyField As String = EntityName & " " & EntityName & "ID"
                    Dim ht As New Dictionary(Of String, String)
                    Dim drTodelete As New ArrayList

                    For Each r As DataRow In z.Tables(0).Rows
                        Dim s As String = r.Item(sKeyField).ToString
                        If ht.ContainsKey(s) Then
                            Dim drToMerge() As DataRow = Nothing
                            drToMerge = z.Tables(0).Select("(  [" & EntityName & " " & EntityName & "ID] = CONVERT('" & s.ToString & "',System.Guid) )")
                            ' Duplicates here are merged with the "COMPANY" mode, whereas the
                            ' parent query always uses "CONTACT".
                            If drToMerge.Length > 0 Then MergeRows("COMPANY", drToMerge(0), r)
                            drTodelete.Add(r)
                        Else

                            ht.Add(s, s)
                        End If
                    Next
                    For Each r As DataRow In drTodelete
                        z.Tables(0).Rows.Remove(r)
                    Next
                End If


                If SQLSelectDistinct = True Then
                    Dim _PK(0) As DataColumn
                    _PK(0) = z.Tables(0).Columns(0)
                    ' Throws if column 0 still holds duplicates or nulls, which sends control to
                    ' the catch below and produces an empty result.
                    z.Tables(0).PrimaryKey = _PK
                End If
                Return z

            Catch ex As Exception
                LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try

        Catch ex As Exception
            LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try

        ' Reached only after an exception. Callers receive a DataSet with no tables.
        Return New DataSet
    End Function

#End Region

End Class
