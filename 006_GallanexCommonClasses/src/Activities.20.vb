' Shared functions of the Activities class that keep grid rule sets (Rules objects holding a
' "Rules" table) stored as XML files in step with live sources: activity types, resources and
' priorities from the ACT framework, and .res files in a folder. Most of them follow the same
' path: read the saved file if present, match saved rows to source items by the Column2 name and
' refresh their Key, add rows for new items, and drop rows whose name no longer exists. They then
' write the file with its schema, clear the in-memory rows and read the file back. The color-rule
' loader instead migrates a legacy file or seeds fixed default rules. On any exception each
' function logs it with its own label and returns a new, empty Rules.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.IO
Imports Gallanex.Common.DocEngine.Message
Imports Gallanex.Common.ImportEngine.ActFile
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports DevExpress.XtraTreeList

Partial Public Class Activities

#Region "Multiple"

#Region "Multiple Use"

    ''' <summary>
    ''' Builds the activity type list for a grid. Saved rows keep their isEnabled choice, new active
    ''' types are appended, and rows naming no current type are dropped. The merged set is written
    ''' back to FileName.
    ''' </summary>
    Public Shared Function LoadActivityTypesFromXML(ByVal HostFramework As Act.Framework.ActFramework, ByVal FileName As String, ByVal DefaultEnabled As Boolean) As Rules
        Try
            Dim NewRules As New Rules
            ' A missing file leaves the table empty. File.Exists is checked again below to choose
            ' isEnabled for new rows.
            If File.Exists(FileName) Then
                NewRules.ReadXml(FileName)
            End If
            Dim a As Act.Framework.Activities.ActivityType
            Dim Activities As Act.Framework.Activities.ActivityType()
            Dim SkipExisting As Boolean = False
            ' The same array is used by the removal pass below, so both passes see one consistent
            ' list of types.
            Activities = HostFramework.Activities.GetActivityTypes(False)

            For Each a In Activities
                SkipExisting = False
                ' Matching is by display name only. Key is overwritten with the current
                ' ActivityTypeId, so a saved row follows the type's present id whatever id was
                ' stored.
                For Each R As DataRow In NewRules.Tables(0).Rows
                    If R("Column2") = a.Name Then
                        R("Key") = a.ActivityTypeId
                        R.AcceptChanges()
                        SkipExisting = True
                        Exit For
                    End If
                Next
                NewRules.Tables(0).AcceptChanges()
                ' Inactive types get no new row. A saved row for an inactive type is still kept,
                ' because the removal pass below matches on name alone.
                If Not SkipExisting And a.IsActive Then

                    Dim NewRow As DataRow
                    NewRow = NewRules.Tables("Rules").NewRow()
                    NewRow("Column2") = a.Name
                    ' Example: on the first run there is no file, so every active type gets
                    ' DefaultEnabled. Once the file exists, a type that appears later is added
                    ' with isEnabled False until the user turns it on.
                    If File.Exists(FileName) Then
                        NewRow("isEnabled") = False
                    Else
                        NewRow("isEnabled") = DefaultEnabled
                    End If
                    NewRow("Key") = a.ActivityTypeId

                    NewRules.Tables("Rules").Rows.Add(NewRow)
                End If

            Next
            ' Rows are collected first and removed afterwards, because removing inside the indexed
            ' loop would shift later rows down and skip some of them.
            Dim arrRowToDelete As New ArrayList
            For i As Integer = 0 To NewRules.Tables(0).Rows.Count - 1
                SkipExisting = False
                Dim R As DataRow
                R = NewRules.Tables(0).Rows(i)
                For Each a In Activities
                    If R("Column2") = a.Name Then
                        SkipExisting = True
                        Exit For
                    End If
                Next
                If Not SkipExisting Then
                    arrRowToDelete.Add(NewRules.Tables(0).Rows(i))
                End If
            Next
            For i As Integer = 0 To arrRowToDelete.Count - 1
                NewRules.Tables(0).Rows.Remove(arrRowToDelete(i))
            Next
            NewRules.Tables(0).AcceptChanges()


            ' The target folder is created here because WriteXml does not create missing
            ' directories.
            If Not Directory.Exists(Computer.JustPath(FileName)) Then
                Directory.CreateDirectory(Computer.JustPath(FileName))
            End If
            ' WriteSchema stores the column definitions with the data, so the reread below
            ' restores the columns with their types.
            NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' clear out
            NewRules.Tables("Rules").Rows.Clear()
            ' Rows are cleared before ReadXml so the reread does not add to rows already in
            ' memory. The returned set then matches exactly what was written.
            NewRules.ReadXml(FileName)
            Return NewRules
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFileActivityTypes")
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function

  

    ''' <summary>
    ''' Returns the color rules for a grid. When FileName is missing, it first tries to migrate the
    ''' legacy rule file of the named product, and failing that it seeds four default rules. Either
    ''' way the result is read back from FileName.
    ''' </summary>
    Public Shared Function LoadColorRulesFromXML(ByVal FileName As String, ByVal ProductName As String) As Gallanex.Common.GridEx.Rules
        Try
            Dim NewRules As New Gallanex.Common.GridEx.Rules
            If Not File.Exists(FileName) Then
                ' Only the two product names tested here trigger a migration. For any other name a
                ' missing file goes straight to the defaults.
                If ProductName = "I-Calendar" Then
                    ' No separator is added between GallanexSupportFolder and the subfolder name,
                    ' so that value must end with one.
                    Dim ICPFileName As String = GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Calendar View Plus\ColorRules.xml"
                    If File.Exists(ICPFileName) Then
                        NewRules.ReadXml(ICPFileName)
                        For Each DR As DataRow In NewRules.Tables("Rules").Rows
                            ' Legacy rules name columns without a table, so each Column2 and
                            ' TargetColumn gets the name of ACTData.ACTTableName.TBL_ACTIVITY and
                            ' a space put in front. For example, "Priority" becomes that name
                            ' followed by " Priority".
                            DR("Column2") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + DR("Column2")
                            DR("TargetColumn") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + DR("TargetColumn")
                        Next
                        ' Rows.Count is converted to Boolean, so any nonzero count writes the
                        ' file. An empty legacy file writes nothing, which leaves FileName
                        ' missing, so the defaults below still apply.
                        If NewRules.Tables("Rules").Rows.Count Then
                            NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
                        End If
                    End If
                End If
                ' Same migration as above, taken from the task list product's legacy folder.
                If ProductName = "I-Tasks/Activities" Then
                    Dim ITPFileName As String = GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Task List Plus\ColorRules.xml"
                    If File.Exists(ITPFileName) Then
                        NewRules.ReadXml(ITPFileName)
                        For Each DR As DataRow In NewRules.Tables("Rules").Rows
                            DR("Column2") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + DR("Column2")
                            DR("TargetColumn") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + DR("TargetColumn")
                        Next
                        If NewRules.Tables("Rules").Rows.Count Then
                            NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
                        End If
                    End If
                End If
            End If

            ' Reached only when no migration wrote FileName. In that case the table is still empty
            ' and four fixed rules are added.
            If Not File.Exists(FileName) Then
                With NewRules.Tables("Rules")
                    Dim dtrow As DataRow
                    dtrow = .NewRow
                    dtrow("AllowMerge") = True
                    dtrow("Column2") = "ACTIVITY Priority"
                    ' All four defaults share ConditionOperator 8, FilterType "VALUE", and the
                    ' same font and gradient settings. They differ only in target column, compared
                    ' value, back color and Key.
                    dtrow("ConditionOperator") = 8
                    dtrow("isEnabled") = True
                    dtrow("FormatStyle_Appearance") = "Empty"
                    dtrow("FormatStyle_BackColor") = "-8323200"
                    dtrow("FormatStyle_BackColorGradient") = "0"
                    dtrow("FormatStyle_BackgroundGradientMode") = 0
                    dtrow("FormatStyle_Blend") = -1
                    dtrow("FormatStyle_BlendGradient") = -1
                    dtrow("FormatStyle_Font") = "Arial"
                    dtrow("FormatStyle_FontSize") = 8
                    dtrow("FormatStyle_FontBold") = False
                    dtrow("FormatStyle_FontItalic") = False
                    dtrow("FormatStyle_FontStrikeout") = False
                    dtrow("FormatStyle_FontUnderline") = False
                    dtrow("FormatStyle_ForeColor") = "-16777216"
                    dtrow("Key") = "Priority = Medium"
                    dtrow("TargetColumn") = "ACTIVITY Priority"
                    dtrow("Value1") = "Medium"
                    dtrow("FilterType") = "VALUE"
                    dtrow("FilterDateFrom") = 0
                    dtrow("FilterDateTo") = 0
                    dtrow("FilterNumeric") = 0
                    dtrow("FilterString") = ""
                    .Rows.Add(dtrow)

                    dtrow = .NewRow
                    dtrow("AllowMerge") = True
                    dtrow("Column2") = "ACTIVITY Priority"
                    dtrow("ConditionOperator") = 8
                    dtrow("isEnabled") = True
                    dtrow("FormatStyle_Appearance") = "Empty"
                    dtrow("FormatStyle_BackColor") = "-33398"
                    dtrow("FormatStyle_BackColorGradient") = "0"
                    dtrow("FormatStyle_BackgroundGradientMode") = 0
                    dtrow("FormatStyle_Blend") = -1
                    dtrow("FormatStyle_BlendGradient") = -1
                    dtrow("FormatStyle_Font") = "Arial"
                    dtrow("FormatStyle_FontSize") = 8
                    dtrow("FormatStyle_FontBold") = False
                    dtrow("FormatStyle_FontItalic") = False
                    dtrow("FormatStyle_FontStrikeout") = False
                    dtrow("FormatStyle_FontUnderline") = False
                    dtrow("FormatStyle_ForeColor") = "-16777216"
                    dtrow("Key") = "Priority = High"
                    dtrow("TargetColumn") = "ACTIVITY Priority"
                    dtrow("Value1") = "High"
                    dtrow("FilterType") = "VALUE"
                    dtrow("FilterDateFrom") = 0
                    dtrow("FilterDateTo") = 0
                    dtrow("FilterNumeric") = 0
                    dtrow("FilterString") = ""
                    .Rows.Add(dtrow)

                    ' This rule also sets a different ForeColor from the two priority rules.
                    dtrow = .NewRow
                    dtrow("AllowMerge") = True
                    dtrow("Column2") = "ACTIVITY Type"
                    dtrow("ConditionOperator") = 8
                    dtrow("isEnabled") = True
                    dtrow("FormatStyle_Appearance") = "Empty"
                    dtrow("FormatStyle_BackColor") = "-8323073"
                    dtrow("FormatStyle_BackColorGradient") = "0"
                    dtrow("FormatStyle_BackgroundGradientMode") = 0
                    dtrow("FormatStyle_Blend") = -1
                    dtrow("FormatStyle_BlendGradient") = -1
                    dtrow("FormatStyle_Font") = "Arial"
                    dtrow("FormatStyle_FontSize") = 8
                    dtrow("FormatStyle_FontBold") = False
                    dtrow("FormatStyle_FontItalic") = False
                    dtrow("FormatStyle_FontStrikeout") = False
                    dtrow("FormatStyle_FontUnderline") = False
                    dtrow("FormatStyle_ForeColor") = "-8355712"
                    dtrow("Key") = "Type = Call"
                    dtrow("TargetColumn") = "ACTIVITY Type"
                    dtrow("Value1") = "Call"
                    dtrow("FilterType") = "VALUE"
                    dtrow("FilterDateFrom") = 0
                    dtrow("FilterDateTo") = 0
                    dtrow("FilterNumeric") = 0
                    dtrow("FilterString") = ""
                    .Rows.Add(dtrow)

                    dtrow = .NewRow
                    dtrow("AllowMerge") = True
                    dtrow("Column2") = "ACTIVITY Regarding"
                    dtrow("ConditionOperator") = 8
                    dtrow("isEnabled") = True
                    dtrow("FormatStyle_Appearance") = "Empty"
                    dtrow("FormatStyle_BackColor") = "-128"
                    dtrow("FormatStyle_BackColorGradient") = "0"
                    dtrow("FormatStyle_BackgroundGradientMode") = 0
                    dtrow("FormatStyle_Blend") = -1
                    dtrow("FormatStyle_BlendGradient") = -1
                    dtrow("FormatStyle_Font") = "Arial"
                    dtrow("FormatStyle_FontSize") = 8
                    dtrow("FormatStyle_FontBold") = False
                    dtrow("FormatStyle_FontItalic") = False
                    dtrow("FormatStyle_FontStrikeout") = False
                    dtrow("FormatStyle_FontUnderline") = False
                    dtrow("FormatStyle_ForeColor") = "-16777216"
                    dtrow("Key") = "Regarding Follow-up"
                    dtrow("TargetColumn") = "ACTIVITY Regarding"
                    dtrow("Value1") = "Follow-up"
                    dtrow("FilterType") = "VALUE"
                    dtrow("FilterDateFrom") = 0
                    dtrow("FilterDateTo") = 0
                    dtrow("FilterNumeric") = 0
                    dtrow("FilterString") = ""
                    .Rows.Add(dtrow)
                    ' Four rows have just been added, so this condition always holds here.
                    If NewRules.Tables("Rules").Rows.Count Then
                        NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
                    End If
                End With
            End If

            ' Clears and rereads so the caller gets the rules as stored in FileName, whether they
            ' were migrated, seeded or already present.
            NewRules.Tables("Rules").Rows.Clear()
            NewRules.ReadXml(FileName)
            Return NewRules
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFileColorRules : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Makes sure FileName exists by writing an empty Rules, with its schema only, on the first
    ''' call. It then returns whatever rows the file holds. No folder is created, so a missing
    ''' directory ends in the logged exception and an empty result.
    ''' </summary>
    Public Shared Function LoadTaskActivityIDFromXML(ByVal FileName As String) As Rules
        Try
            Dim NewRules As New Rules
            If Not File.Exists(FileName) Then
                NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            End If
            ' clear out
            NewRules.Tables("Rules").Rows.Clear()
            NewRules.ReadXml(FileName)
            Return NewRules
        Catch ex As Exception
            LogError.Write(ex, "LoadTaskActivityIDFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Keeps one row per .res file found in FolderPath. The row is named by the file name without
    ''' its extension, and new rows start enabled.
    ''' </summary>
    Public Shared Function LoadCalendarResourcesSetsFromXML(ByVal FileName As String, ByVal FolderPath As String) As Rules
        Try
            Dim NewRules As New Rules
            If File.Exists(FileName) Then
                NewRules.ReadXml(FileName)
            End If
            Dim SkipExisting As Boolean = False
            Dim R As DataRow

            Dim arcsFolder As New DirectoryInfo(FolderPath)
            ' GetFiles throws when FolderPath does not exist. That lands in the Catch block, so
            ' the caller gets an empty Rules.
            Dim ResourceFiles As FileInfo() = arcsFolder.GetFiles("*.res")
            Dim ResourceFile As FileInfo
            Dim SortIndex As Integer = 0
            For Each ResourceFile In ResourceFiles
                SkipExisting = False
                For Each R In NewRules.Tables(0).Rows
                    ' Example: for "Team.res", Column2 holds "Team" and Key holds "Team.res". Key
                    ' is refreshed on every call from the file found.
                    If R("Column2") = Computer.JustFileNameNoExt(ResourceFile.Name) Then
                        R("Key") = ResourceFile.Name
                        R.AcceptChanges()
                        SkipExisting = True
                        Exit For
                    End If
                Next
                If Not SkipExisting Then
                    Dim NewRow As DataRow
                    NewRow = NewRules.Tables("Rules").NewRow()
                    NewRow("Column2") = Computer.JustFileNameNoExt(ResourceFile.Name)
                    NewRow("isEnabled") = True
                    NewRow("Key") = ResourceFile.Name
                    ' SortID is the file's position in the GetFiles result. If A.res, B.res and
                    ' C.res are listed and only B is new, B gets SortID 1.
                    NewRow("SortID") = SortIndex
                    NewRules.Tables("Rules").Rows.Add(NewRow)
                    ' The count is at least one right after an add, so the file is rewritten after
                    ' each new row as well as once at the end.
                    If NewRules.Tables("Rules").Rows.Count Then
                        NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
                    End If
                End If
                ' The index advances for every file, matched or new, so positions stay tied to the
                ' listing order.
                SortIndex += 1
            Next
            Dim arrRowToDelete As New ArrayList
            For i As Integer = 0 To NewRules.Tables(0).Rows.Count - 1
                SkipExisting = False
                R = NewRules.Tables(0).Rows(i)
                For Each ResourceFile In ResourceFiles
                    If R("Column2") = Computer.JustFileNameNoExt(ResourceFile.Name) Then
                        SkipExisting = True
                        Exit For
                    End If
                Next
                If Not SkipExisting Then
                    arrRowToDelete.Add(NewRules.Tables(0).Rows(i))
                End If
            Next
            For i As Integer = 0 To arrRowToDelete.Count - 1
                NewRules.Tables(0).Rows.Remove(arrRowToDelete(i))
            Next
            NewRules.Tables(0).AcceptChanges()
            ' The final write saves the refreshed keys and the removals made by the pass above.
            NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' clear out
            NewRules.Tables("Rules").Rows.Clear()
            NewRules.ReadXml(FileName)
            Return NewRules
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarResourcesSetsFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Keeps one enabled row per activity resource from the framework. For each newly added
    ''' resource it also appends a "Resources" color rule whose Value1 is that resource's name.
    ''' </summary>
    Public Shared Function LoadCalendarResourcesFromXML(ByVal HostFramework As Act.Framework.ActFramework, ByVal FileName As String) As Rules
        Try
            Dim NewRules As New Rules
            If System.IO.File.Exists(FileName) Then
                NewRules.ReadXml(FileName)
            End If
            Dim SkipExisting As Boolean = False
            Dim R As DataRow
            Dim a As Act.Framework.ActivityResources.ActivityResource
            Dim SortIndex As Integer = 0
            For Each a In HostFramework.ActivityResources.GetResources()
                SkipExisting = False
                For Each R In NewRules.Tables(0).Rows
                    If R("Column2") = a.Name Then
                        ' For resources, Key is set to the name rather than an id, so Key and
                        ' Column2 end up equal.
                        R("Key") = a.Name
                        R.AcceptChanges()
                        SkipExisting = True
                        Exit For
                    End If
                Next
                If Not SkipExisting Then
                    Dim NewRow As DataRow
                    NewRow = NewRules.Tables("Rules").NewRow()
                    NewRow("Column2") = a.Name
                    NewRow("isEnabled") = True
                    NewRow("Key") = a.Name
                    ' SortID is the resource's position in GetResources, counted over matched and
                    ' new resources alike.
                    NewRow("SortID") = SortIndex
                    NewRules.Tables("Rules").Rows.Add(NewRow)

                    ' The color rule goes into the same table as the resource rows. It is told
                    ' apart by Column2 "Resources" and carries no SortID or TargetColumn.
                    With NewRules.Tables("Rules")
                        Dim dtrow As DataRow
                        dtrow = .NewRow
                        dtrow("AllowMerge") = True
                        dtrow("Column2") = "Resources"
                        dtrow("ConditionOperator") = 8
                        dtrow("isEnabled") = True
                        dtrow("FormatStyle_Appearance") = "Empty"
                        ' The back color is picked by the table's row count after the resource row
                        ' was added. Example: starting from an empty table, the first new resource
                        ' sees count 1 and the second sees count 3.
                        Select Case .Rows.Count
                            Case 0
                                dtrow("FormatStyle_BackColor") = "-3473462"
                            Case 1
                                dtrow("FormatStyle_BackColor") = "-15904"
                            Case 2
                                dtrow("FormatStyle_BackColor") = "-1114676"
                            Case 3
                                dtrow("FormatStyle_BackColor") = "-1251073"
                            Case 4
                                dtrow("FormatStyle_BackColor") = "-77875"
                            Case 5
                                dtrow("FormatStyle_BackColor") = "-1710619"
                            Case 6
                                dtrow("FormatStyle_BackColor") = "-16711681"
                            Case 7
                                dtrow("FormatStyle_BackColor") = "-462154"
                            Case 8
                                dtrow("FormatStyle_BackColor") = "-5678"
                            Case 9
                                dtrow("FormatStyle_BackColor") = "-4605441"
                            Case 10
                                dtrow("FormatStyle_BackColor") = "-4063295"
                            ' Once the row count passes 10, every further color rule gets "-1".
                            Case Else
                                dtrow("FormatStyle_BackColor") = "-1"
                        End Select
                        dtrow("FormatStyle_BackColorGradient") = "0"
                        dtrow("FormatStyle_BackgroundGradientMode") = 0
                        dtrow("FormatStyle_Blend") = -1
                        dtrow("FormatStyle_BlendGradient") = -1
                        dtrow("FormatStyle_Font") = "Arial"
                        dtrow("FormatStyle_FontSize") = 8
                        dtrow("FormatStyle_FontBold") = False
                        dtrow("FormatStyle_FontItalic") = False
                        dtrow("FormatStyle_FontStrikeout") = False
                        dtrow("FormatStyle_FontUnderline") = False
                        dtrow("FormatStyle_ForeColor") = "-16777216"
                        dtrow("Key") = a.Name
                        dtrow("Value1") = a.Name
                        dtrow("FilterType") = "VALUE"
                        dtrow("FilterDateFrom") = 0
                        dtrow("FilterDateTo") = 0
                        dtrow("FilterNumeric") = 0
                        dtrow("FilterString") = ""
                        .Rows.Add(dtrow)

                    End With
                    If NewRules.Tables("Rules").Rows.Count Then
                        NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
                    End If
                End If
                SortIndex += 1
            Next
            Dim arrRowToDelete As New ArrayList
            ' Any row whose Column2 equals no current resource name is collected for removal.
            ' GetResources is called again for each row checked.
            For i As Integer = 0 To NewRules.Tables(0).Rows.Count - 1
                SkipExisting = False
                R = NewRules.Tables(0).Rows(i)
                For Each a In HostFramework.ActivityResources.GetResources()
                    If R("Column2") = a.Name Then
                        SkipExisting = True
                        Exit For
                    End If
                Next
                If Not SkipExisting Then
                    arrRowToDelete.Add(NewRules.Tables(0).Rows(i))
                End If
            Next
            For i As Integer = 0 To arrRowToDelete.Count - 1
                NewRules.Tables(0).Rows.Remove(arrRowToDelete(i))
            Next
            NewRules.Tables(0).AcceptChanges()

            NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' clear out
            NewRules.Tables("Rules").Rows.Clear()
            NewRules.ReadXml(FileName)
            Return NewRules
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarResourcesFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Keeps rows for active activity priorities. Key is the priority Id and SortID is the
    ''' priority's own SortId. Rows for inactive or missing priorities are removed.
    ''' </summary>
    Public Shared Function LoadCalendarPrioritiesFromXML(ByVal HostFramework As Act.Framework.ActFramework, ByVal FileName As String) As Rules
        Try
            Dim NewRules As New Rules
            If File.Exists(FileName) Then
                NewRules.ReadXml(FileName)
            End If
            Dim a As Act.Framework.Activities.ActivityPriority
            Dim Activities As Act.Framework.Activities.ActivityPriority()
            Dim SkipExisting As Boolean = False
            Activities = HostFramework.Activities.GetActivityPriorities(False)
            For Each a In Activities
                SkipExisting = False
                For Each R As DataRow In NewRules.Tables(0).Rows
                    If R("Column2") = a.Name Then
                        ' Key is refreshed to the current Id even when the priority is inactive.
                        R("Key") = a.Id
                        R.AcceptChanges()
                        ' Only an active match counts as existing. An inactive match falls
                        ' through, and a new row is appended with isEnabled False.
                        If a.IsActive Then
                            SkipExisting = True
                        Else
                            SkipExisting = False
                        End If
                        Exit For
                    End If
                Next
                If Not SkipExisting Then
                    Dim NewRow As DataRow
                    NewRow = NewRules.Tables("Rules").NewRow()
                    NewRow("Column2") = a.Name
                    NewRow("isEnabled") = a.IsActive
                    NewRow("Key") = a.Id
                    ' SortID comes from the framework's SortId, not from a position in this loop.
                    NewRow("SortID") = a.SortId
                    NewRules.Tables("Rules").Rows.Add(NewRow)
                End If
            Next
            Dim arrRowToDelete As New ArrayList
            For i As Integer = 0 To NewRules.Tables(0).Rows.Count - 1
                SkipExisting = False
                Dim R As DataRow
                R = NewRules.Tables(0).Rows(i)
                ' A row naming an inactive priority is collected just like one naming no priority.
                ' For example, an inactive "Low" with a saved row loses both the saved row and the
                ' one added above.
                For Each a In Activities
                    If R("Column2") = a.Name Then
                        If a.IsActive Then
                            SkipExisting = True
                        Else
                            SkipExisting = False
                        End If
                        Exit For
                    End If
                Next
                If Not SkipExisting Then
                    arrRowToDelete.Add(NewRules.Tables(0).Rows(i))
                End If
            Next
            For i As Integer = 0 To arrRowToDelete.Count - 1
                NewRules.Tables(0).Rows.Remove(arrRowToDelete(i))
            Next
            NewRules.Tables(0).AcceptChanges()

            ' No folder is created before this write. A missing directory ends in the logged
            ' exception and an empty Rules.
            NewRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' clear out
            NewRules.Tables("Rules").Rows.Clear()
            NewRules.ReadXml(FileName)
            Return NewRules
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarPrioritiesFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Passes GallanexEnumorators.EntityTabMode.NotUsed as the third argument to the overload that
    ''' accepts a tab mode.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As Act.Framework.ActFramework, ByVal FileName As String) As Rules
        Return LoadCalendarAvailUsersFromXML(HostFramework, FileName, GallanexEnumorators.EntityTabMode.NotUsed)
    End Function

#End Region


#End Region


End Class
