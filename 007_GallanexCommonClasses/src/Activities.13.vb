Imports Gallanex.Common.Utilities
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Act.Framework

Imports Act.Framework.Events
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.Contacts
Imports Act.Framework.Entities
Imports Act.Framework.Projects
Imports Act.Framework.Users
Imports Act.Framework.Activities
Imports Act.Framework.ActivityAlarms
Imports Act.Framework.UserPreferences
Imports Act.Framework.ActivityGroups
Imports Act.Framework.ActivityPills
Imports Act.Framework.ActivitySmartGroups
Imports Act.Framework.Places
Imports Act.Framework.Presentation.Integration
Imports Act.Framework.ActivityResources
Imports Act.Framework.ActivitySessions
Imports Act.Framework.ActivityReceipts
Imports Act.UI.Core
Partial Public Class Activities

#Region "Load Color Rules From XML"
''' <summary>
''' Only when FileName is absent does this seed it, first from the product's legacy file and then
''' from four defaults; an existing file is read as it stands. Any exception is logged and a newly
''' constructed Rules is returned, so callers never receive Nothing.
''' </summary>
Public Shared Function LoadColorRulesFromXML(FileName As String, ProductName As String) As GridEx.Rules
    Try
        Dim ColorRules As New Gallanex.Common.GridEx.Rules
        If Not IO.File.Exists(FileName) Then
            ' The two product checks are independent; any other ProductName skips migration and
            ' goes straight to the defaults below.
            If ProductName = "Impact - Calendar View Plus" Then

                Dim CalendarFile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" + "\Calendar View Plus\ColorRules.xml"
                If IO.File.Exists(CalendarFile) Then
                    ColorRules.ReadXml(CalendarFile)
                    '15570 
                    For Each row As DataRow In ColorRules.Tables("Rules").Rows
                        ' Legacy column names lack a table qualifier, so the activity table name
                        ' and a space are prefixed to both Column2 and TargetColumn to match the
                        ' "ACTIVITY Priority" style used by the defaults.
                        row("Column2") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + row("Column2")
                        row("TargetColumn") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + row("TargetColumn")
                    Next
                    ' Count is coerced to Boolean, so a nonzero row count saves; an empty legacy
                    ' file writes nothing and leaves the defaults step to run.
                    If ColorRules.Tables("Rules").Rows.Count Then ColorRules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
                End If

            End If

            If ProductName = "Impact - Task List Plus" Then

                Dim TaskListFile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" + "\Task List Plus\ColorRules.xml"
                If IO.File.Exists(TaskListFile) Then
                    ColorRules.ReadXml(TaskListFile)
                    '15570 
                    For Each row As DataRow In ColorRules.Tables("Rules").Rows
                        row("Column2") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + row("Column2")
                        row("TargetColumn") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + row("TargetColumn")
                    Next
                    If ColorRules.Tables("Rules").Rows.Count Then ColorRules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
                End If

            End If
        End If
        ' Reached when no migration produced a file: no legacy file, an empty one, or an
        ' unrecognised product.
        If Not IO.File.Exists(FileName) Then
            ' Each default row fills the same full set of format and filter columns, so a loaded
            ' rule never carries a null style field.
            Dim dt00 As DataTable = ColorRules.Tables("Rules")
            Dim drx As DataRow
            drx = dt00.NewRow
            drx("AllowMerge") = True
            drx("Column2") = "ACTIVITY Priority"
            drx("ConditionOperator") = 8
            drx("isEnabled") = True
            drx("FormatStyle_Appearance") = "Empty"
            drx("FormatStyle_BackColor") = "-8323200"
            drx("FormatStyle_BackColorGradient") = "0"
            drx("FormatStyle_BackgroundGradientMode") = 0
            drx("FormatStyle_Blend") = -1
            drx("FormatStyle_BlendGradient") = -1
            drx("FormatStyle_Font") = "Arial"
            drx("FormatStyle_FontSize") = 8
            drx("FormatStyle_FontBold") = False
            drx("FormatStyle_FontItalic") = False
            drx("FormatStyle_FontStrikeout") = False
            drx("FormatStyle_FontUnderline") = False
            drx("FormatStyle_ForeColor") = "-16777216"
            ' Key names the rule, and Value1 is the value compared against TargetColumn.
            drx("Key") = "Priority = Medium"
            drx("TargetColumn") = "ACTIVITY Priority"
            drx("Value1") = "Medium"
            drx("FilterType") = "VALUE"
            drx("FilterDateFrom") = 0
            drx("FilterDateTo") = 0
            drx("FilterNumeric") = 0
            drx("FilterString") = ""
            dt00.Rows.Add(drx)

            ' Second default, same shape, for the High priority with its own back colour.
            drx = dt00.NewRow
            drx("AllowMerge") = True
            drx("Column2") = "ACTIVITY Priority"
            drx("ConditionOperator") = 8
            drx("isEnabled") = True
            drx("FormatStyle_Appearance") = "Empty"
            drx("FormatStyle_BackColor") = "-33398"
            drx("FormatStyle_BackColorGradient") = "0"
            drx("FormatStyle_BackgroundGradientMode") = 0
            drx("FormatStyle_Blend") = -1
            drx("FormatStyle_BlendGradient") = -1
            drx("FormatStyle_Font") = "Arial"
            drx("FormatStyle_FontSize") = 8
            drx("FormatStyle_FontBold") = False
            drx("FormatStyle_FontItalic") = False
            drx("FormatStyle_FontStrikeout") = False
            drx("FormatStyle_FontUnderline") = False
            drx("FormatStyle_ForeColor") = "-16777216"
            drx("Key") = "Priority = High"
            drx("TargetColumn") = "ACTIVITY Priority"
            drx("Value1") = "High"
            drx("FilterType") = "VALUE"
            drx("FilterDateFrom") = 0
            drx("FilterDateTo") = 0
            drx("FilterNumeric") = 0
            drx("FilterString") = ""
            dt00.Rows.Add(drx)

            ' Third default keys on the activity Type column and, unlike the priority rules, also
            ' overrides the fore colour.
            drx = dt00.NewRow
            drx("AllowMerge") = True
            drx("Column2") = "ACTIVITY Type"
            drx("ConditionOperator") = 8
            drx("isEnabled") = True
            drx("FormatStyle_Appearance") = "Empty"
            drx("FormatStyle_BackColor") = "-8323073"
            drx("FormatStyle_BackColorGradient") = "0"
            drx("FormatStyle_BackgroundGradientMode") = 0
            drx("FormatStyle_Blend") = -1
            drx("FormatStyle_BlendGradient") = -1
            drx("FormatStyle_Font") = "Arial"
            drx("FormatStyle_FontSize") = 8
            drx("FormatStyle_FontBold") = False
            drx("FormatStyle_FontItalic") = False
            drx("FormatStyle_FontStrikeout") = False
            drx("FormatStyle_FontUnderline") = False
            drx("FormatStyle_ForeColor") = "-8355712"
            drx("Key") = "Type = Call"
            drx("TargetColumn") = "ACTIVITY Type"
            drx("Value1") = "Call"
            drx("FilterType") = "VALUE"
            drx("FilterDateFrom") = 0
            drx("FilterDateTo") = 0
            drx("FilterNumeric") = 0
            drx("FilterString") = ""
            dt00.Rows.Add(drx)

            ' Fourth default matches Regarding against "Follow-up".
            drx = dt00.NewRow
            drx("AllowMerge") = True
            drx("Column2") = "ACTIVITY Regarding"
            drx("ConditionOperator") = 8
            drx("isEnabled") = True
            drx("FormatStyle_Appearance") = "Empty"
            drx("FormatStyle_BackColor") = "-128"
            drx("FormatStyle_BackColorGradient") = "0"
            drx("FormatStyle_BackgroundGradientMode") = 0
            drx("FormatStyle_Blend") = -1
            drx("FormatStyle_BlendGradient") = -1
            drx("FormatStyle_Font") = "Arial"
            drx("FormatStyle_FontSize") = 8
            drx("FormatStyle_FontBold") = False
            drx("FormatStyle_FontItalic") = False
            drx("FormatStyle_FontStrikeout") = False
            drx("FormatStyle_FontUnderline") = False
            drx("FormatStyle_ForeColor") = "-16777216"
            drx("Key") = "Regarding Follow-up"
            drx("TargetColumn") = "ACTIVITY Regarding"
            drx("Value1") = "Follow-up"
            drx("FilterType") = "VALUE"
            drx("FilterDateFrom") = 0
            drx("FilterDateTo") = 0
            drx("FilterNumeric") = 0
            drx("FilterString") = ""
            dt00.Rows.Add(drx)
            ' The table always holds the four defaults at this point, so the file gets written.
            If Not ColorRules.Tables("Rules").Rows.Count = 0 Then ColorRules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
        End If
        ' DataSet.ReadXml appends into existing tables, so the rows are cleared first; otherwise
        ' migrated or default rows would appear twice.
        ColorRules.Tables("Rules").Rows.Clear()
        ColorRules.ReadXml(FileName)
        LoadColorRulesFromXML = ColorRules
    Catch ex As Exception
        ' The function name and file path go into the log so a failure can be traced to one file.
        LogError.Write(ex, "LoadXMLFileColorRules : " & FileName)
        Return New Gallanex.Common.GridEx.Rules
    End Try
End Function
#End Region
#Region "Load DefaultTaskActivityIDFrom XML"
''' <summary>
''' Creates the file from a newly constructed Rules (schema included) if missing, then returns
''' whatever the file holds. Errors are logged and yield a newly constructed Rules.
''' </summary>
Public Shared Function LoadTaskActivityIDFromXML(FileName As String) As GridEx.Rules
    Try
        Dim ColorRules As New Gallanex.Common.GridEx.Rules
        If Not IO.File.Exists(FileName) Then
            ColorRules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
        End If
        ' Cleared before reading so the result contains only the file's rows.
        ColorRules.Tables("Rules").Rows.Clear()
        ColorRules.ReadXml(FileName)
        LoadTaskActivityIDFromXML = ColorRules
    Catch ex As Exception
        LogError.Write(ex, "LoadTaskActivityIDFromXML : " & FileName)
        Return New Gallanex.Common.GridEx.Rules
    End Try
End Function
#End Region
#Region "Scanning for Resource Sets"
''' <summary>
''' 18653
''' </summary>
Public Shared Function LoadCalendarResourcesSetsFromXML(FileName As String, FolderPath As String) As GridEx.Rules
    Try
        Dim Rules As New Gallanex.Common.GridEx.Rules
        ' A missing file just starts the reconcile from an empty table rather than failing.
        If IO.File.Exists(FileName) Then Rules.ReadXml(FileName)

        'The Sets Not In XML
        Dim HasFile As Boolean = False
        Dim DirInfo As New IO.DirectoryInfo(FolderPath)
        ' Only the folder's top level is searched, and only for the .res extension.
        Dim Files As IO.FileInfo() = DirInfo.GetFiles("*.res")
        ' SortID starts at 0 and advances for every file, matched or not, so a new row's SortID is
        ' that file's position in Files.
        Dim SortID As Integer
        For Each FileResource As IO.FileInfo In Files
            HasFile = False
            For Each RuleRow As DataRow In Rules.Tables(0).Rows
                ' Rows are matched by Column2 against the value Computer.JustFileNameNoExt returns
                ' for the file's name.
                If RuleRow("Column2") = Computer.JustFileNameNoExt(FileResource.Name) Then
                    RuleRow("Key") = FileResource.Name
                    ' Existing rows keep their saved isEnabled and SortID; only Key is refreshed
                    ' to the current file name.
                    RuleRow.AcceptChanges()
                    HasFile = True
                    Exit For
                End If
            Next
            If Not HasFile Then
                Dim drx = Rules.Tables("Rules").NewRow()
                drx("Column2") = Computer.JustFileNameNoExt(FileResource.Name)
                drx("isEnabled") = True
                drx("Key") = FileResource.Name
                ' Example: with A.res and B.res in the folder and a saved row only for B, A gets
                ' SortID 0 and B is matched and left as is.
                drx("SortID") = SortID
                Rules.Tables("Rules").Rows.Add(drx)
                ' The file is rewritten after each added row; the final write after cleanup below
                ' replaces it in any case.
                If Not Rules.Tables("Rules").Rows.Count = 0 Then Rules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)

            End If
            SortID += 1
        Next
        ' Stale rows are collected first and removed afterwards, because removing inside the
        ' indexed loop would shift later rows and skip some.
        Dim RemoveAfterScan As New ArrayList
        For i As Integer = 0 To Rules.Tables(0).Rows.Count - 1
            HasFile = False
            Dim RuleRow = Rules.Tables(0).Rows(i)
            For Each FileResource As IO.FileInfo In Files
                If RuleRow("Column2") = Computer.JustFileNameNoExt(FileResource.Name) Then
                    HasFile = True
                    Exit For
                End If
            Next
            If Not HasFile Then
                ' Continuing the example, a saved row for C with no C.res in the folder is queued
                ' for removal.
                RemoveAfterScan.Add(Rules.Tables(0).Rows(i))
            End If
        Next


        'Clean Up Rules. No Longer In Dir
        For i As Integer = 0 To RemoveAfterScan.Count - 1
            ' DataRowCollection.Remove takes the row out of the table outright rather than marking
            ' it deleted.
            Rules.Tables(0).Rows.Remove(RemoveAfterScan(i))

        Next
        ' Commits the key edits and additions so the written XML carries no pending row states.
        Rules.Tables(0).AcceptChanges()

        ' Write, clear, then reload, so the returned dataset matches the saved file exactly.
        Rules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
        Rules.Tables("Rules").Rows.Clear()
        Rules.ReadXml(FileName)
        LoadCalendarResourcesSetsFromXML = Rules

    Catch ex As Exception
        LogError.Write(ex, "LoadCalendarResourcesSetsFromXML : " & FileName)
        Return New Gallanex.Common.GridEx.Rules
    End Try
End Function
#End Region
#Region "Scanning for Resource"


''' <summary>
''' 18653
''' </summary>
Public Shared Function LoadCalendarResourcesFromXML(HostFramework As ActFramework, FileName As String) As GridEx.Rules
    Try
        Dim Rules As New Gallanex.Common.GridEx.Rules
        ' Reconciles the saved rows against the host's activity resources by name, the same way
        ' the resource-set loader does with files.
        If IO.File.Exists(FileName) Then Rules.ReadXml(FileName)

        'The ActivityResource Not In XML
        Dim HasResource As Boolean = False
        Dim SortID As Integer = 0
        ' SortID counts every resource returned, so a new row's SortID is that resource's position
        ' in GetResources.
        For Each Resource As ActivityResource In HostFramework.ActivityResources.GetResources
            HasResource = False
            For Each RuleRow As DataRow In Rules.Tables(0).Rows
                If RuleRow("Column2") = Resource.Name Then
                    ' A matched row keeps its own settings; only Key is rewritten, here with the
                    ' resource name.
                    RuleRow("Key") = Resource.Name
                    RuleRow.AcceptChanges()
                    HasResource = True
                    Exit For
                End If
            Next
            If Not HasResource Then
                ' Each new resource adds two rows: a list row keyed by the name, then a styled
                ' rule on the "Resources" column whose Value1 is that name.
                Dim drx = Rules.Tables("Rules").NewRow()
                drx("Column2") = Resource.Name
                drx("isEnabled") = True
                drx("Key") = Resource.Name
                drx("SortID") = SortID
                Rules.Tables("Rules").Rows.Add(drx)
                Dim dt As DataTable = Rules.Tables("Rules")
                Dim dr As DataRow = dt.NewRow()
                dr("AllowMerge") = True
                dr("Column2") = "Resources"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                ' The back colour is picked by the table's row count at this moment, which already
                ' includes the list row added just above. Example: starting from an empty table,
                ' the count is 1 here, so the case 1 value is used. From 10 rows upward every
                ' resource gets the Case Else value.
                Select Case dt.Rows.Count
                    Case 0
                        dr("FormatStyle_BackColor") = "-3473462"
                    Case 1
                        dr("FormatStyle_BackColor") = "-15904"
                    Case 2
                        dr("FormatStyle_BackColor") = "-1114676"
                    Case 3
                        dr("FormatStyle_BackColor") = "-1251073"
                    Case 4
                        dr("FormatStyle_BackColor") = "-77875"
                    Case 5
                        dr("FormatStyle_BackColor") = "-1710619"
                    Case 6
                        dr("FormatStyle_BackColor") = "-16711681"
                    Case 7
                        dr("FormatStyle_BackColor") = "-462154"
                    Case 8
                        dr("FormatStyle_BackColor") = "-5678"
                    Case 9
                        dr("FormatStyle_BackColor") = "-4605441"
                    Case 10
                        dr("FormatStyle_BackColor") = "-4063295"
                    Case Else
                        dr("FormatStyle_BackColor") = "-1"
                End Select
                dr("FormatStyle_BackColorGradient") = "0"
                dr("FormatStyle_BackgroundGradientMode") = 0
                dr("FormatStyle_Blend") = -1
                dr("FormatStyle_BlendGradient") = -1
                dr("FormatStyle_Font") = "Arial"
                dr("FormatStyle_FontSize") = 8
                dr("FormatStyle_FontBold") = False
                dr("FormatStyle_FontItalic") = False
                dr("FormatStyle_FontStrikeout") = False
                dr("FormatStyle_FontUnderline") = False
                dr("FormatStyle_ForeColor") = "-16777216"
                ' Key is prefixed with "Resources - " so the rule row's key stays distinct from
                ' the plain list row keyed by the bare name.
                dr("Key") = "Resources - " + Resource.Name
                dr("Value1") = Resource.Name
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""
                dt.Rows.Add(dr)


                ' The file is saved after each new resource, as in the resource-set scan.
                If Not Rules.Tables("Rules").Rows.Count = 0 Then Rules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)

            End If
            SortID += 1
        Next
        Dim RemoveAfterScan As New ArrayList
        For i As Integer = 0 To Rules.Tables(0).Rows.Count - 1
            HasResource = False
            Dim RuleRow = Rules.Tables(0).Rows(i)
            ' GetResources is queried again for each saved row. Any row whose Column2 matches no
            ' current resource name is queued for removal, including the styled rows added above.
            For Each Resource As ActivityResource In HostFramework.ActivityResources.GetResources
                If (RuleRow("Column2") = Resource.Name) Then
                    HasResource = True
                    Exit For
                End If
            Next
            If Not HasResource Then
                RemoveAfterScan.Add(Rules.Tables(0).Rows(i))
            End If
        Next


        'Clean Up Rules
        For i As Integer = 0 To RemoveAfterScan.Count - 1
            ' Removal happens only after the scan for the same index-shifting reason as in the
            ' resource-set loader.
            Rules.Tables(0).Rows.Remove(RemoveAfterScan(i))
        Next
        Rules.Tables(0).AcceptChanges()

        ' Final write, clear and reload, so the result reflects the saved file.
        Rules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
        Rules.Tables("Rules").Rows.Clear()
        Rules.ReadXml(FileName)
        LoadCalendarResourcesFromXML = Rules


    Catch ex As Exception
        LogError.Write(ex, "LoadCalendarResourcesFromXML : " & FileName)
        Return New Gallanex.Common.GridEx.Rules
    End Try
End Function
#End Region
#Region "Scanning for Priority"


''' <summary>
''' 18653
''' </summary>
Public Shared Function LoadCalendarPrioritiesFromXML(HostFramework As ActFramework, FileName As String) As GridEx.Rules
    Try
        Dim Rules As New Gallanex.Common.GridEx.Rules
        If IO.File.Exists(FileName) Then Rules.ReadXml(FileName)

        'The ActivityPriority Not In XML
        Dim HasPriority As Boolean = False
        ' The priorities are fetched once and reused by both the add pass and the removal pass.
        Dim Priorities As ActivityPriority() = HostFramework.Activities.GetActivityPriorities(False)
        For Each Priority As ActivityPriority In Priorities
            HasPriority = False
            For Each RuleRow As DataRow In Rules.Tables(0).Rows
                If RuleRow("Column2") = Priority.Name Then
                    ' A match is found by Name, but Key stores the priority's Id; existing rows
                    ' keep their saved enabled state and order.
                    RuleRow("Key") = Priority.Id
                    RuleRow.AcceptChanges()
                    HasPriority = True
                    Exit For
                End If
            Next
            If Not HasPriority Then
                Dim drx = Rules.Tables("Rules").NewRow()
                drx("Column2") = Priority.Name
                ' New rows take their enabled flag and order from the host priority itself rather
                ' than from a local counter. This loader also writes only once, after cleanup,
                ' instead of after each added row.
                drx("isEnabled") = Priority.IsActive
                drx("Key") = Priority.Id
                drx("SortID") = Priority.SortId
                Rules.Tables("Rules").Rows.Add(drx)
            End If
        Next


        ' Any saved row whose Column2 no longer names a current priority is dropped.
        Dim RemoveAfterScan As New ArrayList
        For i As Integer = 0 To Rules.Tables(0).Rows.Count - 1
            HasPriority = False
            Dim RuleRow = Rules.Tables(0).Rows(i)
            For Each Priority As ActivityPriority In Priorities
                If (RuleRow("Column2") = Priority.Name) Then
                    HasPriority = True
                    Exit For
                End If
            Next
            If Not HasPriority Then
                RemoveAfterScan.Add(Rules.Tables(0).Rows(i))
            End If
        Next


        'Clean Up Rules
        For i As Integer = 0 To RemoveAfterScan.Count - 1
            ' Queued rows are removed outside the index loop so the positions being scanned never
            ' shift.
            Rules.Tables(0).Rows.Remove(RemoveAfterScan(i))
        Next
        Rules.Tables(0).AcceptChanges()

        ' Same save-then-reload ending as the other loaders, so the returned rows are exactly
        ' those in the file.
        Rules.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
        Rules.Tables("Rules").Rows.Clear()
        Rules.ReadXml(FileName)
        LoadCalendarPrioritiesFromXML = Rules


    Catch ex As Exception
        ' On any failure the error is logged with the file path, and a newly constructed Rules is
        ' returned instead of throwing.
        LogError.Write(ex, "LoadCalendarPrioritiesFromXML : " & FileName)
        Return New Gallanex.Common.GridEx.Rules
    End Try
End Function
#End Region

End Class
