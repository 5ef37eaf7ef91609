Imports System.IO
Imports System.Xml
Imports System.Drawing.Imaging
Imports System.Data
Imports Act.Framework
Imports System.Windows.Forms
Imports Act.UI
Imports System.Drawing
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Shared.Collections

' The members of Preferences_Impact that the plug-in Gallanex.UI.Impact (and usrViewGeneric) call and that only
' 007's copy holds, those a caller uses (each member of the class is built once: 006's copy has none of them):
' the constructor without a database name, the custom-view file name, the math functions
' file of the shared folder, and the sub-entities (custom views) data set. Copied from 007's Preferences_Impact.vb;
' the built class is 006's copy, whose string overload of GetMathFunctionsDataSet takes an entity name, so the one
' without arguments reads the shared MathFunctions.xml through 006's FileInfo overload.
Partial Public Class Preferences_Impact

    Public ReadOnly Property CustomViewFileName() As String
        Get

            Return CurrentDatabaseFolder & "\CustomViews.xml"
        End Get
    End Property

    Public ReadOnly Property MathFunctionsFolder() As String
        Get
            ' Returns the shared folder. If creating it fails, the failure is logged and the
            ' path is returned anyway.
            Dim sTempPath As String = Me.PreferenceFolderShared
            Try
                If Not Computer.FolderExists(sTempPath) Then
                    Directory.CreateDirectory(sTempPath)
                End If
            Catch ex As Exception
                LogError.Write(ex, "get_MathFunctionsFolder")
            End Try
            Return sTempPath
        End Get
    End Property

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        ' One handler covers the whole constructor. An exception in the folder moves is
        ' logged and loading continues. An exception in the colour parsing is logged, and
        ' every later step is skipped.
        Try
            PreferenceFolder = sPreferenceFolder

            Try
            ' ----------------------------------------------------------------------------------------------------
            ' Code added to set the new Shared Prefrences information.
            ' ----------------------------------------------------------------------------------------------------
            If sPreferenceFolderShared <> String.Empty Then
                'Get the common layouts, style and skins directory. 
                'Used the get PreferencesFolderShared property that appends a '\' at the end.
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\"
                ' This block runs only when the shared Gallanex\Toolkit folder does not exist
                ' yet, so the copy from Layouts\_Toolkit happens once.
                If Computer.FolderExists(PreferenceFolderShared) = False Then
                    Directory.CreateDirectory(PreferenceFolderShared)

                    'Get the old shared folder location path.
                    Dim sSharedLayoutsFolder As String = PreferenceFolderShared.Substring(0, PreferenceFolderShared.LastIndexOf("Gallanex\Toolkit")) & "\Layouts\_Toolkit\"

                    ' The Layouts\_Toolkit path is the text before Gallanex\Toolkit plus
                    ' \Layouts\_Toolkit\. Example: a shared folder of D:\Common gives
                    ' D:\Common\Gallanex\Toolkit\ and D:\Common\\Layouts\_Toolkit\.
                    If Computer.FolderExists(sSharedLayoutsFolder) = True Then
                        ' The source folder is deleted only when CopyDirectory reports
                        ' success. The Users Preferences subfolder that came with the copy is
                        ' then removed from the shared folder.
                        If Computer.CopyDirectory(sSharedLayoutsFolder, PreferenceFolderShared, False) Then
                            'Delete our old folder.
                            Directory.Delete(sSharedLayoutsFolder, True)
                            If Directory.Exists(PreferenceFolderShared & "Users Preferences\") Then
                                Directory.Delete(PreferenceFolderShared & "Users Preferences\", True)
                            End If
                        End If

                    End If
                End If
            End If

            'Move the files to the new CurrentDatabase locations.
            If Directory.Exists(PreferenceFolder & "CustomViews\") = True Then
                ' The CustomViews folder is moved to CurrentDatabase\ only when
                ' CustomViews.xml is in it. Directory.Move needs CurrentDatabase\ not to exist
                ' yet. CurrentDatabaseFolder creates that folder on every read, so this step
                ' must run before anything reads CurrentDatabaseFolder or the path properties
                ' built on it.
                If File.Exists(PreferenceFolder & "CustomViews\CustomViews.xml") = True Then
                    'MOVING the UI.iCustomView_* files and the eventual Rules_Engine files to the new locations.
                    Directory.Move(PreferenceFolder & "CustomViews\", PreferenceFolder & "CurrentDatabase\")
                    'Move the MathFunctions files to the new locations.
                    If Computer.CopyDirectory(PreferenceFolder & "MathFunctions\", PreferenceFolder & "CurrentDatabase\", False) = True Then
                        ' MathFunctions\ is deleted only after its copy into CurrentDatabase\
                        ' succeeds.
                        Directory.Delete(PreferenceFolder & "MathFunctions\", True)
                    End If
                End If
            End If


            Catch ex As Exception
                LogError.Write(ex, "PreferencesDataSet:New")
            End Try

            ' A missing file marks the first run and gets the defaults. The three-argument
            ' constructor checks this flag after this constructor returns.
            If File.Exists(ConfigFilename) = False Then
                lFirstTimeCreatingPreferences = True
                'Create default ConfigDataSet.xml file.
                Me.CreateConfigXMlFile()
            End If

            Try
                oDataSetConfig.ReadXml(ConfigFilename)
                ' SetValue saves this file without a schema. After the first save, the
                ' reloaded table has no primary key and every column reads back as text. The
                ' key is set again here because Rows.Find in GetValue and SetValue throws
                ' without one.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' An unreadable config file is deleted and replaced with defaults, so every
                ' stored setting is lost. lFirstTimeCreatingPreferences stays False on this
                ' path, so the three-argument constructor does not apply its overrides. A
                ' second failure goes to the outer handler.
                File.Delete(ConfigFilename)
                Me.CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            If Me.GetValue("FormulaFieldActiveBackground") <> String.Empty Then
                ' The property setter writes the value back through SetValue, so each
                ' construction can rewrite the config file up to four times. A non-numeric
                ' stored value makes CInt throw, which leaves this colour and the later ones
                ' at their field defaults.
                Me.FormulaFieldActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaFieldActiveBackground")))
            End If
            If Me.GetValue("FormulaResultsActiveBackground") <> String.Empty Then
                Me.FormulaResultsActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaResultsActiveBackground")))
            End If
            If Me.GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then
                Me.FormulaFieldNonActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaFieldNonActiveBackground")))
            End If
            If Me.GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then
                Me.FormulaResultsNonActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaResultsNonActiveBackground")))
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' Kept as an INTERIM method. ONLY USE TO SET OTHER METHODS.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>REPLACE WITH PROPTIES</remarks>
    Public Function GetMathFunctionsDataSet() As DataSet
        Return Me.GetMathFunctionsDataSet(New FileInfo(PreferenceFolderShared & "MathFunctions.xml"))
    End Function

    Public Sub SaveMathFunctionsDataSet(ByVal dataset As DataSet)
        ' This is the same file that GetMathFunctionsDataSet() reads. Both sit directly in
        ' PreferenceFolderShared.
        Dim sFileName As String = MathFunctionsFolder & "MathFunctions.xml"
        Try
            Dim z As Integer = 0
            ' Uses the same wait as SetValue, about 1.1 s at most, then writes anyway.
            While Computer.FileInUse(sFileName)
                Threading.Thread.Sleep(100)
                z += 1
                If z > 10 Then
                    Exit While
                End If
            End While
            ' Written with a schema so the Guid, Boolean and Int32 columns keep their types on
            ' reload.
            dataset.WriteXml(sFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveMathFunctionsDataSet")
        End Try
    End Sub

    ' -------------------------------------------------------------------------------------------------
    ' SubEntities Preferences
    ' -------------------------------------------------------------------------------------------------
    Public Function GetSubEntitiesDataTableOptions(ByVal HostFramework As ActFramework, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal oDSSubEntities As DataSet, ByVal UsersViewOptionsFile As String) As DataTable
        Try
            If System.IO.Directory.Exists(Utilities.Computer.JustPath(UsersViewOptionsFile)) = False Then
                System.IO.Directory.CreateDirectory(Utilities.Computer.JustPath(UsersViewOptionsFile))
            End If
            Dim tblSubEntitiesOptions As New DataTable("AvailViews")
            ' The Rows.Add calls below pass nine values in this column order, ViewName through
            ' OppDetails. The four calendar columns stay null on those rows.
            tblSubEntitiesOptions.Columns.Add("ViewName", GetType(String))
            tblSubEntitiesOptions.Columns.Add("ViewKey", GetType(String))
            tblSubEntitiesOptions.Columns.Add("ViewIsCustomTable", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("ViewCustomTableName", GetType(String))

            tblSubEntitiesOptions.Columns.Add("ListView", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("ContactDetails", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("CompanyDetails", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("GroupDetails", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("OppDetails", GetType(Boolean))

            tblSubEntitiesOptions.Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            tblSubEntitiesOptions.Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            tblSubEntitiesOptions.Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            tblSubEntitiesOptions.Columns.Add("CalendarDescription", Type.GetType("System.String"))

            tblSubEntitiesOptions.Rows.Clear()
            If System.IO.File.Exists(UsersViewOptionsFile) = True Then
                tblSubEntitiesOptions.ReadXml(UsersViewOptionsFile)

                ' In admin form mode only custom-table views are kept. Every built-in view row
                ' is dropped.
                If PluginMode = GallanexEnumorators.PluginMode.AdminForm Then
                    Dim NoTabsList As New ArrayList
                    For Each oRow As DataRow In tblSubEntitiesOptions.Rows
                        If oRow("ViewIsCustomTable") = False Then
                            NoTabsList.Add(oRow("ViewKey"))

                        End If
                    Next
                    ' Keys are collected first and rows deleted in this second pass, so the
                    ' first loop never enumerates a changing collection. Exit For deletes only
                    ' the first row with each key.
                    For i As Integer = 0 To NoTabsList.Count - 1
                        For Each oRow As DataRow In tblSubEntitiesOptions.Rows
                            If oRow("ViewKey") = NoTabsList(i) Then
                                oRow.Delete()
                                Exit For
                            End If
                        Next
                    Next
                Else

                    Dim lCalendarView As Boolean = False
                    Dim lCompanyList As Boolean = False
                    Dim lContactList As Boolean = False
                    Dim lDashboards As Boolean = False
                    Dim lGroupList As Boolean = False
                    Dim lHistoryList As Boolean = False
                    Dim lNoteList As Boolean = False
                    Dim lOpportunityList As Boolean = False
                    Dim lRelationList As Boolean = False
                    Dim lReportsExtended As Boolean = False
                    Dim lTaskList As Boolean = False
                    Dim lWelcome As Boolean = False

                    Dim NoTabsList As New ArrayList

                    For Each oRow As DataRow In tblSubEntitiesOptions.Rows
                        If oRow("ViewIsCustomTable") = True Then


                            ' A custom-table view is dropped when the database no longer has
                            ' that table.
                            If CustomSubEntity.GetEntityManager(HostFramework, CStr(oRow("ViewCustomTableName"))) Is Nothing Then
                                NoTabsList.Add(oRow("ViewKey"))
                            End If

                            ' Whether the file at LogError.DisplayErrorsFileName exists
                            ' decides if extended and relation tables are shown. Without it,
                            ' their views are dropped here and are not added further down.
                            If File.Exists(LogError.DisplayErrorsFileName) = False Then
                                If oRow("ViewCustomTableName").ToString.StartsWith(ACTData.GALLANEX_EXTENDED) Then
                                    NoTabsList.Add(oRow("ViewKey"))
                                End If

                                If oRow("ViewCustomTableName").ToString = ACTData.GALLANEX_RELATION_ENTITY_NAME Then
                                    NoTabsList.Add(oRow("ViewKey"))
                                End If

                            End If
                        End If
                        ' Built-in views are recognised by exact ViewName. A row whose name
                        ' differs in any way is not counted, and a default row is added for
                        ' that view further down.
                        If oRow("ViewName").ToString = "Calendar View" Then lCalendarView = True
                        If oRow("ViewName").ToString = "Company List" Then lCompanyList = True
                        If oRow("ViewName").ToString = "Contact List" Then lContactList = True
                        If oRow("ViewName").ToString = "Dashboards" Then lDashboards = True
                        If oRow("ViewName").ToString = "Group List" Then lGroupList = True
                        If oRow("ViewName").ToString = "History List" Then lHistoryList = True
                        If oRow("ViewName").ToString = "Note List" Then lNoteList = True
                        If oRow("ViewName").ToString = "Opportunity List" Then lOpportunityList = True
                        If oRow("ViewName").ToString = "Relationship List" Then lRelationList = True
                        If oRow("ViewName").ToString = "Reports Extended" Then lReportsExtended = True
                        If oRow("ViewName").ToString = "Task List" Then lTaskList = True
                        If oRow("ViewName").ToString = "Welcome" Then lWelcome = True
                    Next

                    ' The same two-pass delete as the admin branch. Only the first row with
                    ' each collected key goes.
                    For i As Integer = 0 To NoTabsList.Count - 1
                        For Each oRow As DataRow In tblSubEntitiesOptions.Rows
                            If oRow("ViewKey") = NoTabsList(i) Then
                                oRow.Delete()
                                Exit For
                            End If
                        Next
                    Next

                    If lCalendarView = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Calendar View", "Act.UI.ICalendarView", False, String.Empty, True, False, False, False, False})
                    If lCompanyList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Company List", "Act.UI.ICompanyListView", False, String.Empty, False, False, False, False, False})
                    If lContactList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Contact List", "Act.UI.IContactListView", False, String.Empty, True, False, False, False, False})
                    If lDashboards = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Dashboards", "Act.UI.DashboardViewName", False, String.Empty, True, False, False, False, False})
                    If lGroupList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Group List", "Act.UI.IGroupListView", False, String.Empty, False, False, False, False, False})
                    If lHistoryList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"History List", "Act.UI.IHistoryListView", False, String.Empty, False, False, False, False, False})
                    If lNoteList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Note List", "Act.UI.INotesListView", False, String.Empty, False, False, False, False, False})
                    If lOpportunityList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Opportunity List", "Act.UI.IOpportunityView", False, String.Empty, True, False, False, False, False})
                    If lRelationList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Relationship List", "Act.UI.IRelationListView", False, String.Empty, False, False, False, False, False})
                    If lReportsExtended = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Reports Extended", "Act.UI.IReportListView", False, String.Empty, True, False, False, False, False})
                    If lTaskList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Task List", "Act.UI.ITaskView", False, String.Empty, True, False, False, False, False})
                    If lWelcome = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Welcome", "Act.UI.IResourceView", False, String.Empty, False, False, False, False, False})
                End If
                ' Commits the deletions so the written file no longer holds those rows.
                tblSubEntitiesOptions.AcceptChanges()
            Else
                ' A new file gets all twelve built-in views. In admin form mode it starts with
                ' custom tables only.
                If PluginMode <> GallanexEnumorators.PluginMode.AdminForm Then
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Calendar View", "Act.UI.ICalendarView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Company List", "Act.UI.ICompanyListView", False, String.Empty, False, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Contact List", "Act.UI.IContactListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Dashboards", "Act.UI.DashboardViewName", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Group List", "Act.UI.IGroupListView", False, String.Empty, False, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"History List", "Act.UI.IHistoryListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Note List", "Act.UI.INotesListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Opportunity List", "Act.UI.IOpportunityView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Relationship List", "Act.UI.IRelationListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Reports Extended", "Act.UI.IReportListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Task List", "Act.UI.ITaskView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Welcome", "Act.UI.IResourceView", False, String.Empty, False, False, False, False, False})
                End If
            End If

            ' Adds one entry per custom table, keyed Gallanex.UI.iCustomView_ plus its Name.
            ' Example: Name ORDERS with DisplayName Orders gives "Custom Orders List" keyed
            ' Gallanex.UI.iCustomView_ORDERS. Rows already present keep their stored settings.
            For Each oRow As DataRow In oDSSubEntities.Tables("CustomViews").Rows
                Dim DoesExist As Boolean = False
                For Each ViewRow As DataRow In tblSubEntitiesOptions.Rows
                    If ViewRow("ViewKey") = "Gallanex.UI.iCustomView_" + oRow("Name") Then
                        DoesExist = True
                    End If
                Next

                If DoesExist = False Then
                    ' Extended and relation tables get an entry only while the
                    ' DisplayErrorsFileName file exists.
                    If oRow("Name").ToString.StartsWith(ACTData.GALLANEX_EXTENDED) Then

                        If File.Exists(LogError.DisplayErrorsFileName) = True Then
                            tblSubEntitiesOptions.Rows.Add(New Object() {"Custom " + oRow("DisplayName") + " List", "Gallanex.UI.iCustomView_" + oRow("Name"), True, oRow("Name"), True, False, False, False, False})
                        End If

                    ElseIf oRow("Name").ToString = ACTData.GALLANEX_RELATION_ENTITY_NAME Then

                        If File.Exists(LogError.DisplayErrorsFileName) = True Then
                            tblSubEntitiesOptions.Rows.Add(New Object() {"Custom " + oRow("DisplayName") + " List", "Gallanex.UI.iCustomView_" + oRow("Name"), True, oRow("Name"), True, False, False, False, False})
                        End If


                    Else
                        tblSubEntitiesOptions.Rows.Add(New Object() {"Custom " + oRow("DisplayName") + " List", "Gallanex.UI.iCustomView_" + oRow("Name"), True, oRow("Name"), True, False, False, False, False})
                    End If
                End If
            Next

            tblSubEntitiesOptions.AcceptChanges()
            ' The table is written and then read back, so the returned table holds exactly
            ' what is on disk.
            tblSubEntitiesOptions.WriteXml(UsersViewOptionsFile, XmlWriteMode.WriteSchema)

            tblSubEntitiesOptions.Rows.Clear()
            tblSubEntitiesOptions.ReadXml(UsersViewOptionsFile)
            Return tblSubEntitiesOptions
        Catch ex As Exception
            LogError.Write(ex, "GetSubEntitiesDataTableOptions")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Loads the per-database CustomViews file, creating it when missing. It then syncs the
    ''' file with the CRM's custom sub-entities, which also saves it. On any error it logs the
    ''' error and returns a new empty dataset, leaving the file as it is.
    ''' </summary>
    Public Function GetSubEntitiesDataSet(ByVal HostFramework As ActFramework) As DataSet
        Try
            Dim dsCustomViews As New DataSet
            If File.Exists(CustomViewFileName) = False Then
                dsCustomViews = CreateSubEntitiesDataset(CustomViewFileName)
                SyncSubEntitiesDataSet(HostFramework, dsCustomViews)
            Else
                dsCustomViews.ReadXml(CustomViewFileName, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, dsCustomViews)
            End If

            ' Files without the calendar columns get all four in memory, keyed on
            ' CalendarSwitch alone. The sync above has already saved, so these columns reach
            ' disk only on the next save.
            If dsCustomViews.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarStartDate", Type.GetType("System.String"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarEndDate", Type.GetType("System.String"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarDescription", Type.GetType("System.String"))
            End If
            Return dsCustomViews
        Catch ex As Exception
            LogError.Write(ex, "GetSubEntitiesDataSet")
            Return CreateSubEntitiesDataset(Nothing)
        End Try
    End Function

    ' SAVE only when change, and only when Define Layout is Save, remove_handel, remove_ui, PLUS copy w/rename
    Public Sub SaveSubEntitiesDataSet(ByVal dataset As DataSet)
        Try
            ' Written with a schema so the Guid, byte array and Boolean columns keep their
            ' types on reload.
            dataset.WriteXml(CustomViewFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveSubEntitiesDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Writes an empty CustomViews table with this column set, overwriting FileNameandPath. If
    ''' the write fails, or FileNameandPath is Nothing, the in-memory dataset is still returned.
    ''' </summary>
    Public Function CreateSubEntitiesDataset(ByVal FileNameandPath As String) As DataSet
        Dim ds As New DataSet
        Dim table As New DataTable("CustomViews")
        Try
            table.Columns.Add("ID", Type.GetType("System.Guid"))
            table.Columns.Add("icon", Type.GetType("System.Byte[]"))
            table.Columns.Add("bitmap", Type.GetType("System.Byte[]"))
            table.Columns.Add("DisplayName", Type.GetType("System.String"))
            table.Columns.Add("Name", Type.GetType("System.String"))
            table.Columns.Add("Description", Type.GetType("System.String"))
            table.Columns.Add("EntityType", Type.GetType("System.String"))
            table.Columns.Add("Tab", Type.GetType("System.Boolean"))
            table.Columns.Add("Menu", Type.GetType("System.Boolean"))
            table.Columns.Add("View", Type.GetType("System.Boolean"))
            table.Columns.Add("Widget", Type.GetType("System.Boolean"))

            table.Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            table.Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            table.Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            table.Columns.Add("CalendarDescription", Type.GetType("System.String"))

            ds.Tables.Add(table)
            If FileNameandPath IsNot Nothing Then ds.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return ds
        Catch ex As Exception
            Return ds
        End Try
    End Function

    ''' <summary>
    ''' Brings the CustomViews table in line with the CRM's custom sub-entities. It refreshes
    ''' names on matching rows, adds rows for new sub-entities, removes rows whose sub-entity is
    ''' gone, then saves. The save goes through SaveSubEntitiesDataSet, which always writes
    ''' CustomViewFileName, whichever file ds was loaded from.
    ''' </summary>
    Public Sub SyncSubEntitiesDataSet(ByVal HostFramework As ActFramework, ByVal ds As DataSet)
        Try
            If ds Is Nothing Then Exit Try
            If ds.Tables("CustomViews") Is Nothing Then
                MessageBox.Show("A preference file is corrupted and will be recreated : " & CustomViewFileName, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' ds is passed ByVal, so the recreated table is added to the caller's dataset.
                ds.Tables.Add(CreateSubEntitiesDataset(CustomViewFileName).Tables("CustomViews").Copy())
            End If

            ' Without a logon, nothing is synced or saved.
            If HostFramework.IsLoggedOn = False Then Exit Try

            Dim SyncRowFound As Boolean = False
            For Each SyncEntityDescriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                SyncRowFound = False
                ' Names are compared case-insensitively, so a row stored as Projects matches
                ' the PROJECTS sub-entity.
                For Each oRow As DataRow In ds.Tables("CustomViews").Rows
                    'Make sure that we update the entity names.
                    If oRow("Name").ToString.ToUpper = SyncEntityDescriptor.Name.ToString.ToUpper Then
                        SyncRowFound = True

                        ' The two extended tables always show fixed display names instead of
                        ' the CRM's names.
                        Select Case SyncEntityDescriptor.DisplayName
                            Case ACTData.GALLANEX_EXTENDED_ACTIVITY
                                oRow("DisplayName") = "Activities Extended"
                            Case ACTData.GALLANEX_EXTENDED_OPPORTUNITY
                                oRow("DisplayName") = "Opportunities Extended"
                            Case Else
                                oRow("DisplayName") = SyncEntityDescriptor.DisplayName
                        End Select

                        oRow("Description") = SyncEntityDescriptor.Description
                        ' AcceptChanges keeps the refreshed names from showing as pending
                        ' changes.
                        oRow.AcceptChanges()
                        Exit For
                    End If
                Next
                'This checks for hidden subentities.
                Dim IsHiddenSubEntity As Boolean = False
                ' Hiding uses the same DisplayErrorsFileName check as the view list. The
                ' constants are tested against the upper-cased name, so they match only if
                ' they are written in upper case.
                If File.Exists(LogError.DisplayErrorsFileName) = True Then
                    IsHiddenSubEntity = False
                Else
                    If SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                        IsHiddenSubEntity = True
                    End If
                    If SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then
                        IsHiddenSubEntity = True
                    End If

                End If

                ' Only sub-entities that have no row and are not hidden get a new row.
                If SyncRowFound = False And IsHiddenSubEntity = False Then
                    Dim oRow As DataRow
                    ' The PROJECTS table is recognised by its exact Name and Description. Its
                    ' row gets a fixed icon, a calendar field mapping and the Name Projects.
                    ' It gets no ID, EntityType or Widget value.
                    If SyncEntityDescriptor.Name = "PROJECTS" And SyncEntityDescriptor.Description = "Project table for the Calendar Toolkit" Then
                        oRow = ds.Tables("CustomViews").NewRow
                        oRow("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.CalendarProjects.ico"))
                        oRow("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.CalendarProjects.bmp"), ImageFormat.Bmp)
                        oRow("DisplayName") = "Projects"
                        oRow("Name") = "Projects"
                        oRow("Description") = "Custom table for Projects Tracking"
                        oRow("Tab") = True
                        oRow("Menu") = True
                        oRow("View") = True

                        oRow("CalendarSwitch") = True
                        oRow("CalendarStartDate") = "Start DateTime"
                        oRow("CalendarEndDate") = "End DateTime"
                        oRow("CalendarDescription") = "Project Name"
                    Else
                        oRow = ds.Tables("CustomViews").NewRow
                        oRow("ID") = Guid.NewGuid
                        oRow("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.ico"))
                        oRow("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp"), ImageFormat.Bmp)
                        oRow("DisplayName") = SyncEntityDescriptor.DisplayName
                        oRow("Name") = SyncEntityDescriptor.Name
                        oRow("Description") = SyncEntityDescriptor.Description
                        oRow("EntityType") = SyncEntityDescriptor.EntityType.ToString
                        ' Relation and extended names are tested first. The two ElseIf
                        ' branches below run only when the name contains neither constant.
                        If SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Or SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then
                            oRow("Tab") = False
                            oRow("Menu") = False
                            oRow("View") = False
                            oRow("Widget") = False
                            oRow("CalendarSwitch") = False
                            oRow("CalendarStartDate") = String.Empty
                            oRow("CalendarEndDate") = String.Empty
                            oRow("CalendarDescription") = String.Empty
                        ElseIf SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED_ACTIVITY) Then
                            oRow("DisplayName") = "Activities Extended"
                            oRow("Tab") = False
                            oRow("Menu") = False
                            oRow("View") = False
                            oRow("Widget") = False
                            oRow("CalendarSwitch") = False
                            oRow("CalendarStartDate") = String.Empty
                            oRow("CalendarEndDate") = String.Empty
                            oRow("CalendarDescription") = String.Empty
                        ElseIf SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED_OPPORTUNITY) Then
                            oRow("DisplayName") = "Opportunities Extended"
                            oRow("Tab") = False
                            oRow("Menu") = False
                            oRow("View") = False
                            oRow("Widget") = False
                            oRow("CalendarSwitch") = False
                            oRow("CalendarStartDate") = String.Empty
                            oRow("CalendarEndDate") = String.Empty
                            oRow("CalendarDescription") = String.Empty
                        Else
                            ' Other sub-entities get a tab and a view by default, with no menu
                            ' or widget.
                            oRow("Tab") = True
                            oRow("Menu") = False
                            oRow("View") = True
                            oRow("Widget") = False

                            oRow("CalendarSwitch") = False
                            oRow("CalendarStartDate") = String.Empty
                            oRow("CalendarEndDate") = String.Empty
                            oRow("CalendarDescription") = String.Empty
                        End If
                    End If
                    ds.Tables("CustomViews").Rows.Add(oRow)
                    ds.AcceptChanges()
                End If
            Next

            If ds.Tables.Count <> 0 Then
                Dim sRemoveRow As New ArrayList
                ' Rows to drop are collected here and removed after the loop, so the indexes
                ' stay valid while it runs.
                For i As Integer = 0 To ds.Tables("CustomViews").Rows.Count - 1
                    SyncRowFound = False

                    Dim oRow As DataRow = ds.Tables("CustomViews").Rows(i)
                    For Each SyncEntityDescriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                        If oRow("Name").ToString.ToUpper = SyncEntityDescriptor.Name.ToString.ToUpper Then
                            SyncRowFound = True
                            Exit For
                        End If
                    Next
                    ' A row whose sub-entity no longer exists in the CRM is dropped.
                    If SyncRowFound = False Then

                        sRemoveRow.Add(ds.Tables("CustomViews").Rows(i))

                    Else
                        If File.Exists(LogError.DisplayErrorsFileName) = True Then


                        Else

                            ' Without the DisplayErrorsFileName file, relation rows are
                            ' dropped even though the table exists. Extended rows are kept.
                            If oRow("Name").ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) = True Then
                                sRemoveRow.Add(ds.Tables("CustomViews").Rows(i))
                            End If

                        End If
                    End If


                Next
                'Remove the deleted rows.
                For x As Integer = 0 To sRemoveRow.Count - 1
                    ds.Tables("CustomViews").Rows.Remove(sRemoveRow(x))
                Next
                ' Commits the removals. The save that follows writes CustomViewFileName.
                ds.Tables("CustomViews").AcceptChanges()
                'Save the info to disk.
                SaveSubEntitiesDataSet(ds)

            End If

        Catch ex As Exception
            LogError.Write(ex, "SyncSubEntitiesDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' The views' one-argument form (007's and 008's copies): the entity's file of available users in
    ''' the database folder, e.g. "Contact.AvailUsers.xml", as 006's form gives for EntityTabMode.All.
    ''' </summary>
    Public ReadOnly Property AvailUsersFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".AvailUsers.xml"
        End Get
    End Property

End Class
