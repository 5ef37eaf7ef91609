' Keeps grid rule sets stored as XML files in step with their sources and hands them back as
' GridEx.Rules data sets. Most loaders follow the same order. They read the file if it exists and
' reconcile its "Rules" table against a live list (.res files in a folder, ACT activity resources,
' priorities or available users). New items get rows and rows whose item is gone are dropped. The
' table is then written back with its schema, cleared and reread, so the caller gets exactly what
' was saved. The color-rule loader instead seeds a missing file, first by migrating an older
' per-product file and otherwise with four built-in rules. On any exception a loader logs it and
' returns a new GridEx.Rules instead of the partly built one.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.ActivityStatuses
Imports Act.Framework.ActivityPriorities
Imports Act.Framework.ActivityAttachments
Imports Act.Framework.ActivityAttachmentFolders
Imports Act.Shared
Imports Act.Shared.Enumerations
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.GridEx
Imports System.Data.Sql
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports Gallanex.Common.Toolkit
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Gallanex.Common.DocEngine
Imports System.Reflection.Emit

Imports Gallanex.Common.Data.DBBase
Imports DevExpress.XtraBars

Imports Act.Framework.Calendars


Imports Gallanex.Common.Views
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns

Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraRichEdit
Imports Gallanex.Common.ImportEngine
Imports DevExpress.Office.Utils
Imports Act.Framework.ActivityContacts
Imports Act.Framework.Contacts
Imports Act.Framework.ClientOfficeContacts
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports DevExpress.XtraGrid.Selection
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Imports Act.Framework.ContactRelationships
Imports Act.Framework.ContactNames
Imports Act.Framework.ContactAddresses
Imports Gallanex.Common.Utilities.GallanexCustomConst
Imports Gallanex.Common.Toolkit.Toolkit
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.DragBar
Imports Act.Framework.ContactFinancial
Imports Act.Framework.CarFleet
Imports Act.Framework.Contracts
Imports Act.Framework.OpportunityProjects
Imports Act.Framework.Opportunities
Imports Act.Framework.OpportunityProducts
Imports Gallanex.Common.Windows
Imports Act.Framework.ActivityResources
Imports Act.Framework.ServiceModule.ServiceIncidents
Imports Act.Framework.Tasks
Imports Act.Framework.ProjectProductTasks
Imports Act.Framework.ProjectProducts
Imports Act.Framework.Projects

Partial Public Class Activities

    ''' <summary>
    ''' Returns the color rules in FileName and creates the file first when it is absent. Only the
    ''' two product names tested below trigger migration; any other name goes straight to the
    ''' built-in defaults. For example, "Impact - Calendar" with a legacy file of three rules
    ''' rewrites those three rows, saves them to FileName and skips the defaults.
    ''' </summary>
    Public Shared Function LoadColorRulesFromXML(ByVal FileName As String, ByVal ProductName As String) As GridEx.Rules
        Dim ds As New GridEx.Rules
        Try
            ' Both migration branches sit inside this test, so an existing FileName is never
            ' overwritten by a legacy copy.
            If System.IO.File.Exists(FileName) = False Then

                If ProductName = "Impact - Calendar" Then

                    ' The legacy file for this product lives under the user's My Documents folder;
                    ' if it is missing nothing is read and the defaults below are used.
                    Dim strXmlFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Calendar View Plus\ColorRules.xml"




                    If System.IO.File.Exists(strXmlFileName) Then

                        ds.ReadXml(strXmlFileName)

                        For Each rw As DataRow In ds.Tables("Rules").Rows

                            ' Each migrated rule gets the text of
                            ' ACTData.ACTTableName.TBL_ACTIVITY and a space put in front of
                            ' Column2 and TargetColumn. A Column2 of "Priority" becomes that table
                            ' text, a space, then "Priority".
                            rw("Column2") = ACTData.ACTTableName.TBL_ACTIVITY.ToString() + " " + rw("Column2")
                            rw("TargetColumn") = ACTData.ACTTableName.TBL_ACTIVITY.ToString() + " " + rw("TargetColumn")

                        Next

                        ' Count is an Integer used as a condition, so any nonzero count writes the
                        ' file. An empty legacy table writes nothing and leaves FileName missing,
                        ' which makes the test below build the defaults.
                        If ds.Tables("Rules").Rows.Count Then ds.WriteXml(FileName, XmlWriteMode.WriteSchema)


                    End If
                End If

                ' Same migration as the calendar branch but from the task list folder; only one of
                ' the two product tests can match a given name.
                If ProductName = "Impact - Tasks/Activities" Then

                    Dim strXmlFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Task List Plus\ColorRules.xml"


                    ' As above, a missing legacy file here just falls through to the defaults.
                    If System.IO.File.Exists(strXmlFileName) Then

                        ds.ReadXml(strXmlFileName)

                        For Each rw As DataRow In ds.Tables("Rules").Rows

                            rw("Column2") = ACTData.ACTTableName.TBL_ACTIVITY.ToString() + " " + rw("Column2")
                            rw("TargetColumn") = ACTData.ACTTableName.TBL_ACTIVITY.ToString() + " " + rw("TargetColumn")

                        Next

                        If ds.Tables("Rules").Rows.Count Then ds.WriteXml(FileName, XmlWriteMode.WriteSchema)


                    End If
                End If

            End If
            ' Reached only when no migration wrote FileName, so the Rules table holds no rows yet
            ' and the four defaults below are its whole content.
            If System.IO.File.Exists(FileName) = False Then
                'Create Priority Rules

                Dim dt As DataTable = ds.Tables("Rules")
                ' Each default sets the full column set; only Column2, TargetColumn, Key, Value1
                ' and the two color fields differ between the four rules.
                Dim rl As DataRow

                'Adding Medium Priority Rule
                rl = dt.NewRow
                rl("AllowMerge") = True
                rl("Column2") = "ACTIVITY Priority"
                rl("ConditionOperator") = 8
                rl("isEnabled") = True
                rl("FormatStyle_Appearance") = "Empty"
                rl("FormatStyle_BackColor") = "-8323200"
                rl("FormatStyle_BackColorGradient") = "0"
                rl("FormatStyle_BackgroundGradientMode") = 0
                rl("FormatStyle_Blend") = -1
                rl("FormatStyle_BlendGradient") = -1
                rl("FormatStyle_Font") = "Arial"
                rl("FormatStyle_FontSize") = 8
                rl("FormatStyle_FontBold") = False
                rl("FormatStyle_FontItalic") = False
                rl("FormatStyle_FontStrikeout") = False
                rl("FormatStyle_FontUnderline") = False
                rl("FormatStyle_ForeColor") = "-16777216"
                rl("Key") = "Priority = Medium"
                rl("TargetColumn") = "ACTIVITY Priority"
                rl("Value1") = "Medium"
                rl("FilterType") = "VALUE"
                rl("FilterDateFrom") = 0
                rl("FilterDateTo") = 0
                rl("FilterNumeric") = 0
                rl("FilterString") = ""
                ' Rows are added in the order medium priority, high priority, call type, follow-up
                ' regarding, and that is the order they are written in.
                dt.Rows.Add(rl)

                'Adding High Priority Rule
                rl = dt.NewRow
                rl("AllowMerge") = True
                rl("Column2") = "ACTIVITY Priority"
                rl("ConditionOperator") = 8
                rl("isEnabled") = True
                rl("FormatStyle_Appearance") = "Empty"
                rl("FormatStyle_BackColor") = "-33398"
                rl("FormatStyle_BackColorGradient") = "0"
                rl("FormatStyle_BackgroundGradientMode") = 0
                rl("FormatStyle_Blend") = -1
                rl("FormatStyle_BlendGradient") = -1
                rl("FormatStyle_Font") = "Arial"
                rl("FormatStyle_FontSize") = 8
                rl("FormatStyle_FontBold") = False
                rl("FormatStyle_FontItalic") = False
                rl("FormatStyle_FontStrikeout") = False
                rl("FormatStyle_FontUnderline") = False
                rl("FormatStyle_ForeColor") = "-16777216"
                rl("Key") = "Priority = High"
                rl("TargetColumn") = "ACTIVITY Priority"
                rl("Value1") = "High"
                rl("FilterType") = "VALUE"
                rl("FilterDateFrom") = 0
                rl("FilterDateTo") = 0
                rl("FilterNumeric") = 0
                rl("FilterString") = ""
                dt.Rows.Add(rl)

                'Create Type Rules

                'Adding Call Type Rule
                rl = dt.NewRow
                rl("AllowMerge") = True
                rl("Column2") = "ACTIVITY Type"
                rl("ConditionOperator") = 8
                rl("isEnabled") = True
                rl("FormatStyle_Appearance") = "Empty"
                rl("FormatStyle_BackColor") = "-8323073"
                rl("FormatStyle_BackColorGradient") = "0"
                rl("FormatStyle_BackgroundGradientMode") = 0
                rl("FormatStyle_Blend") = -1
                rl("FormatStyle_BlendGradient") = -1
                rl("FormatStyle_Font") = "Arial"
                rl("FormatStyle_FontSize") = 8
                rl("FormatStyle_FontBold") = False
                rl("FormatStyle_FontItalic") = False
                rl("FormatStyle_FontStrikeout") = False
                rl("FormatStyle_FontUnderline") = False
                rl("FormatStyle_ForeColor") = "-8355712"
                rl("Key") = "Type = Call"
                rl("TargetColumn") = "ACTIVITY Type"
                rl("Value1") = "Call"
                rl("FilterType") = "VALUE"
                rl("FilterDateFrom") = 0
                rl("FilterDateTo") = 0
                rl("FilterNumeric") = 0
                rl("FilterString") = ""
                dt.Rows.Add(rl)


                'Create Regarding Rules

                'Adding Follow- up Rules
                rl = dt.NewRow
                rl("AllowMerge") = True
                rl("Column2") = "ACTIVITY Regarding"
                rl("ConditionOperator") = 8
                rl("isEnabled") = True
                rl("FormatStyle_Appearance") = "Empty"
                rl("FormatStyle_BackColor") = "-128"
                rl("FormatStyle_BackColorGradient") = "0"
                rl("FormatStyle_BackgroundGradientMode") = 0
                rl("FormatStyle_Blend") = -1
                rl("FormatStyle_BlendGradient") = -1
                rl("FormatStyle_Font") = "Arial"
                rl("FormatStyle_FontSize") = 8
                rl("FormatStyle_FontBold") = False
                rl("FormatStyle_FontItalic") = False
                rl("FormatStyle_FontStrikeout") = False
                rl("FormatStyle_FontUnderline") = False
                rl("FormatStyle_ForeColor") = "-16777216"
                rl("Key") = "Regarding Follow-up"
                rl("TargetColumn") = "ACTIVITY Regarding"
                rl("Value1") = "Follow-up"
                rl("FilterType") = "VALUE"
                rl("FilterDateFrom") = 0
                rl("FilterDateTo") = 0
                rl("FilterNumeric") = 0
                rl("FilterString") = ""
                dt.Rows.Add(rl)


                ' With four rows just added the count is never zero here, so the defaults are
                ' always written to FileName.
                If ds.Tables("Rules").Rows.Count Then ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

            End If
            ' Clearing before the reread means the returned rows come only from the file on disk;
            ' a missing or unreadable file throws here and is handled by the Catch.
            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(FileName)
            Return ds

        Catch ex As Exception
            ' The error is logged with the file name so a failing path can be traced.
            LogError.Write(ex, "LoadXMLFileColorRules : " & FileName)

        End Try

        ' Reached only after an exception.
        Return New GridEx.Rules

    End Function
    ''' <summary>
    ''' Makes sure FileName exists and returns what it holds; unlike the other loaders it adds,
    ''' changes and removes no rows.
    ''' </summary>
    Public Shared Function LoadTaskActivityIDFromXML(ByVal FileName As String) As GridEx.Rules
        Dim ds As New GridEx.Rules
        Try
            ' A first call writes the freshly constructed data set with its schema, so the ReadXml
            ' below always has a file to read.
            If System.IO.File.Exists(FileName) = False Then ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(FileName)
            Return ds

        Catch ex As Exception
            LogError.Write(ex, "LoadTaskActivityIDFromXML : " & FileName)

        End Try

        Return New GridEx.Rules

    End Function




    ''' <summary>
    ''' Reconciles the rule file with the .res files in FolderPath. Each file maps to one row whose
    ''' Column2 is the name without extension and whose Key is the full file name. Example: a folder
    ''' with A.res and B.res and a saved file listing only B and C refreshes B's Key, adds A, and
    ''' removes C.
    ''' </summary>
    Public Shared Function LoadCalendarResourcesSetsFromXML(ByVal FileName As String, ByVal FolderPath As String) As GridEx.Rules
        Dim ds As New GridEx.Rules
        Try
            If System.IO.File.Exists(FileName) = True Then ds.ReadXml(FileName)
            Dim blnFound As Boolean = False
            Dim drRules As DataRow

            Dim di As New IO.DirectoryInfo(FolderPath)

            ' New rows take their SortID from this array's order; the files are not sorted here.
            Dim aryFiDirs As IO.FileInfo() = di.GetFiles("*.res")

            ' Counts every file, matched or not, so a new row's SortID equals its file's position
            ' in aryFiDirs: A.res at index 0 gets SortID 0.
            Dim intSortID As Integer = 0
            For Each fiDir As IO.FileInfo In aryFiDirs
                blnFound = False

                For Each drRules In ds.Tables(0).Rows
                    ' Matching uses Column2 only, so an existing row keeps its isEnabled and
                    ' SortID across loads and only its Key is refreshed.
                    If drRules("Column2") = Computer.JustFileNameNoExt(fiDir.Name) Then

                        drRules("Key") = fiDir.Name
                        ' AcceptChanges marks the refreshed row as unchanged straight away.
                        drRules.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then
                    Dim drnewrules As DataRow = ds.Tables("Rules").NewRow
                    drnewrules("Column2") = Computer.JustFileNameNoExt(fiDir.Name)
                    drnewrules("isEnabled") = True
                    drnewrules("Key") = fiDir.Name
                    drnewrules("SortID") = intSortID
                    ds.Tables("Rules").Rows.Add(drnewrules)
                    ' The file is saved after every added row as well as once at the end.
                    If ds.Tables("Rules").Rows.Count Then ds.WriteXml(FileName, XmlWriteMode.WriteSchema)
                End If
                intSortID = intSortID + 1

            Next

            'Remove non existing files
            Dim rwFound As ArrayList = New ArrayList
            ' Rows to drop are collected during this scan and removed afterwards. Removing them
            ' inside the index loop would shift the later rows and run past the end of the
            ' collection.
            For intRowId As Integer = 0 To ds.Tables(0).Rows.Count - 1


                blnFound = False
                drRules = ds.Tables(0).Rows(intRowId)

                For Each fiDir As IO.FileInfo In aryFiDirs
                    If drRules("Column2") = Computer.JustFileNameNoExt(fiDir.Name) Then


                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then rwFound.Add(ds.Tables(0).Rows(intRowId))
            Next

            For intRowId As Integer = 0 To rwFound.Count - 1
                ds.Tables(0).Rows.Remove(rwFound.Item(intRowId))
            Next

            ' Commits the additions and removals before the final save.
            ds.Tables(0).AcceptChanges()

            ' This save runs even when nothing changed, so the file is always rewritten with the
            ' current schema.
            ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(FileName)
            Return ds

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarResourcesSetsFromXML : " & FileName)

        End Try

        Return New GridEx.Rules

    End Function


    ''' <summary>
    ''' Same reconciliation with the ACT activity resources as the source, matched on resource name.
    ''' Each resource not yet in the file adds two rows to the same table: a set row like the folder
    ''' loader's, and a formatting row with Column2 "Resources" and Value1 and Key set to the
    ''' resource name.
    ''' </summary>
    Public Shared Function LoadCalendarResourcesFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As GridEx.Rules
        Dim ds As New GridEx.Rules
        Try
            If System.IO.File.Exists(FileName) = True Then ds.ReadXml(FileName)
            Dim blnFound As Boolean = False
            Dim drRules As DataRow


            Dim intSortID As Integer = 0
            ' New set rows take their SortID from the resource's position in this list, counted
            ' whether or not it matched.
            For Each objResource As ActivityResource In HostFramework.ActivityResources.GetResources

                blnFound = False

                For Each drRules In ds.Tables(0).Rows
                    If drRules("Column2") = objResource.Name Then

                        ' Key is set to the same name that matched, so matched rows change only in
                        ' their row state.
                        drRules("Key") = objResource.Name
                        drRules.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then
                    Dim drnewrules As DataRow = ds.Tables("Rules").NewRow
                    drnewrules("Column2") = objResource.Name
                    drnewrules("isEnabled") = True
                    drnewrules("Key") = objResource.Name
                    drnewrules("SortID") = intSortID
                    ds.Tables("Rules").Rows.Add(drnewrules)
                    With ds.Tables("Rules")
                        Dim drNew As DataRow
                        drNew = .NewRow()
                        drNew("AllowMerge") = True
                        drNew("Column2") = "Resources"
                        drNew("ConditionOperator") = 8
                        drNew("isEnabled") = True
                        drNew("FormatStyle_Appearance") = "Empty"
                        ' The back color is chosen by the row count at this point, which already
                        ' includes the set row just added. For example, the first resource added
                        ' to an empty table sees a count of 1 and gets the Case 1 color. Once the
                        ' count reaches 11, every new row gets -1.
                        Select Case .Rows.Count
                            Case 0 : drNew("FormatStyle_BackColor") = "-3473462"
                            Case 1 : drNew("FormatStyle_BackColor") = "-15904"
                            Case 2 : drNew("FormatStyle_BackColor") = "-1114676"
                            Case 3 : drNew("FormatStyle_BackColor") = "-1251073"
                            Case 4 : drNew("FormatStyle_BackColor") = "-77875"
                            Case 5 : drNew("FormatStyle_BackColor") = "-1710619"
                            Case 6 : drNew("FormatStyle_BackColor") = "-16711681"
                            Case 7 : drNew("FormatStyle_BackColor") = "-462154"
                            Case 8 : drNew("FormatStyle_BackColor") = "-5678"
                            Case 9 : drNew("FormatStyle_BackColor") = "-4605441"
                            Case 10 : drNew("FormatStyle_BackColor") = "-4063295"
                            Case Else
                                drNew("FormatStyle_BackColor") = "-1"
                        End Select
                        drNew("FormatStyle_BackColorGradient") = "0"
                        drNew("FormatStyle_BackgroundGradientMode") = 0
                        drNew("FormatStyle_Blend") = -1
                        drNew("FormatStyle_BlendGradient") = -1
                        drNew("FormatStyle_Font") = "Arial"
                        drNew("FormatStyle_FontSize") = 8
                        drNew("FormatStyle_FontBold") = False
                        drNew("FormatStyle_FontItalic") = False
                        drNew("FormatStyle_FontStrikeout") = False
                        drNew("FormatStyle_FontUnderline") = False
                        drNew("FormatStyle_ForeColor") = "-16777216"
                        drNew("Key") = objResource.Name
                        drNew("Value1") = objResource.Name
                        drNew("FilterType") = "VALUE"
                        drNew("FilterDateFrom") = 0
                        drNew("FilterDateTo") = 0
                        drNew("FilterNumeric") = 0
                        drNew("FilterString") = ""
                        .Rows.Add(drNew)
                    End With
                    ' As with the folder loader, the file is saved after each added resource and
                    ' again at the end.
                    If ds.Tables("Rules").Rows.Count Then ds.WriteXml(FileName, XmlWriteMode.WriteSchema)
                End If
                intSortID = intSortID + 1

            Next

            'Remove non existing resources
            Dim rwFound As ArrayList = New ArrayList
            ' Each row survives only if its Column2 equals the name of a resource in the current
            ' list; GetResources is called again for every row checked.
            For intRowId As Integer = 0 To ds.Tables(0).Rows.Count - 1


                blnFound = False
                drRules = ds.Tables(0).Rows(intRowId)

                For Each objResource As ActivityResource In HostFramework.ActivityResources.GetResources
                    If drRules("Column2") = objResource.Name Then


                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then rwFound.Add(ds.Tables(0).Rows(intRowId))
            Next

            For intRowId As Integer = 0 To rwFound.Count - 1
                ' Removal happens after the scan for the same reason as in the folder loader: the
                ' index loop must not see rows shift under it.
                ds.Tables(0).Rows.Remove(rwFound.Item(intRowId))
            Next

            ds.Tables(0).AcceptChanges()

            ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(FileName)
            Return ds

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarResourcesFromXML : " & FileName)

        End Try

        Return New GridEx.Rules

    End Function

    ''' <summary>
    ''' Reconciles the file with the ACT activity priorities, matched on name. A new row takes
    ''' isEnabled from IsActive, Key from Id and SortID from SortId. An existing row only has its
    ''' Key refreshed to the Id, keeping the isEnabled and SortID already saved. Unlike the resource
    ''' loaders, nothing is saved inside the loop; the file is written once after removals.
    ''' </summary>
    Public Shared Function LoadCalendarPrioritiesFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As GridEx.Rules
        Dim ds As New GridEx.Rules
        Try
            If System.IO.File.Exists(FileName) = True Then ds.ReadXml(FileName)

            ' The priority array is fetched once and reused by the removal pass, so both passes
            ' see the same list.
            Dim Priorities As Act.Framework.Activities.ActivityPriority() = HostFramework.Activities.GetActivityPriorities(False)
            For Each Priority As Act.Framework.Activities.ActivityPriority In Priorities
                Dim blnFound As Boolean = False
                Dim drRules As DataRow
                For Each drRules In ds.Tables(0).Rows
                    If drRules("Column2") = Priority.Name Then
                        drRules("Key") = Priority.Id
                        drRules.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then
                    Dim drnewrules As DataRow = ds.Tables("Rules").NewRow
                    drnewrules("Column2") = Priority.Name
                    drnewrules("isEnabled") = Priority.IsActive
                    drnewrules("Key") = Priority.Id
                    drnewrules("SortID") = Priority.SortId
                    ds.Tables("Rules").Rows.Add(drnewrules)

                End If
            Next
            'Remove non existing priorities
            Dim rwFound As ArrayList = New ArrayList
            ' A row is kept only if its Column2 equals the name of a current priority; rows for
            ' renamed or deleted priorities are dropped.
            For intRowId As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim blnFound As Boolean = False
                Dim drRules As DataRow = ds.Tables(0).Rows(intRowId)
                For Each Priority As Act.Framework.Activities.ActivityPriority In Priorities
                    If drRules("Column2") = Priority.Name Then
                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then rwFound.Add(ds.Tables(0).Rows(intRowId))
            Next

            For intRowId As Integer = 0 To rwFound.Count - 1
                ds.Tables(0).Rows.Remove(rwFound.Item(intRowId))
            Next

            ds.Tables(0).AcceptChanges()

            ' The single save of this method, made after all additions and removals.
            ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(FileName)
            Return ds

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarPrioritiesFromXML : " & FileName)

        End Try

        Return New GridEx.Rules

    End Function

    ''' <summary>
    ''' Uses EntityTabMode.BaseInfo as the mode when none is given.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As GridEx.Rules

        Return LoadCalendarAvailUsersFromXML(HostFramework, FileName, EntityTabMode.BaseInfo)

    End Function

    ''' <summary>
    ''' Reconciles the file with the available users from the ACT activities. A saved row matches a
    ''' user when its Key equals the user's Key text or ContactId text, and a matched row has its
    ''' Key rewritten to the ContactId. So a file keyed by User.Key ends up keyed by contact ID
    ''' after one load.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String, ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode) As GridEx.Rules
        Dim ds As New GridEx.Rules
        Try
            If System.IO.File.Exists(FileName) = True Then ds.ReadXml(FileName)
            Dim blnFound As Boolean = False
            Dim drRules As DataRow

            ' SortIDs start at 1 and rise only when a row is added. An empty file with three users
            ' gives 1, 2 and 3; a file that already holds two of the three users gives the third
            ' one SortID 1.
            Dim intSortId As Integer = 1
            For Each User As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers

                blnFound = False


                For Each drRules In ds.Tables(0).Rows
                    ' Column2 of a matched row is not updated, so it keeps the name it had when
                    ' the row was added.
                    If drRules("Key") = User.Key.ToString OrElse drRules("Key").ToString = User.ContactId.ToString Then

                        drRules("Key") = User.ContactId
                        drRules.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then
                    Dim drnewrules As DataRow = ds.Tables("Rules").NewRow
                    drnewrules("Column2") = User.Name
                    drnewrules("isEnabled") = True
                    drnewrules("Key") = User.ContactId
                    drnewrules("SortID") = intSortId
                    ds.Tables("Rules").Rows.Add(drnewrules)

                    intSortId = intSortId + 1

                End If

            Next

            'Remove non existing Users
            Dim rwFound As ArrayList = New ArrayList
            ' A row survives if its Column2 equals a user's name or its Key equals a user's
            ' ContactId. A renamed user still keeps its row through the ContactId match.
            For intRowId As Integer = 0 To ds.Tables(0).Rows.Count - 1


                blnFound = False
                drRules = ds.Tables(0).Rows(intRowId)

                ' GetAvailUsers is called again for every row checked in this pass.
                For Each User As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                    If drRules("Column2") = User.Name OrElse drRules("Key").ToString = User.ContactId.ToString Then


                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then rwFound.Add(ds.Tables(0).Rows(intRowId))
            Next

            For intRowId As Integer = 0 To rwFound.Count - 1
                ds.Tables(0).Rows.Remove(rwFound.Item(intRowId))
            Next

            ds.Tables(0).AcceptChanges()

            ' The file is saved once here, after both passes, and then reread so the returned rows
            ' match what was written.
            ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(FileName)
            Return ds

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarAvailUsersFromXML : " & FileName)

        End Try

        Return New GridEx.Rules

    End Function

End Class
