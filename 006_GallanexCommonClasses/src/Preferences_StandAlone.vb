' Keeps application preferences in an XML file of name/value rows, and builds the folder and file
' paths used under a given data folder. The constructor must run first. It sets the folder
' properties, whose setters create missing directories, then creates or repairs the config file.
' It loads that file into oDataSetConfig with PreferenceName as the primary key and copies any
' stored formula colors into their properties. GetValue and SetValue read and update that
' in-memory table, and SetValue writes the whole table back to disk on each call. A second file,
' CustomViews.xml, holds one row per custom sub-entity of the host framework:
' GetSubEntitiesDataSet loads or creates it, and SyncSubEntitiesDataSet matches its rows to the
' framework's list and saves it.
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

''' <summary>
''' Date Created:	10/01/2013
''' This class maintains all the APPDATA folder structure
'''This class maintains all the APPDATA folder structure
'''And the configuration file.  Configuration file has the main Gallanex.Common settings
'''This class also hold links to all the folders and files used within APPDATA.
''' </summary>
''' <remarks></remarks>
Public Class Preferences_StandAlone

#Region "Declarations"
    ''' <summary>
    ''' Name given to the config table when CreateConfigXMlFile builds the file; GetValue and
    ''' SetValue find the table by this name, while the constructor keys the first table in the set.
    ''' </summary>
    Private Const ConfigTableName = "ConfigDataSet"
    Private _AppDataFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String
    'Created to track the launching version of themeing in the control - 03/26/2013
    Private AssemblyInfo As New AssemblyInfo
    Private _AppMathFunctionsFolder As String
    Private _AppCustomViewsFolder As String

    ''' <summary>
    ''' Defaults for the formula builder colors, kept until the constructor finds a stored value
    ''' under the same preference name.
    ''' </summary>
    Private _FormulaFieldActiveBackground As Color = Color.LightYellow
    Private _FormulaResultsActiveBackground As Color = Color.LightGreen
    Private _FormulaFieldNonActiveBackground As Color = Color.WhiteSmoke
    Private _FormulaResultsNonActiveBackground As Color = Color.WhiteSmoke

    ''' <summary>
    ''' Paths to layout XML files, all set by the constructor; Friend so other code in the assembly
    ''' can read them directly.
    ''' </summary>
    Friend _xmlFileNameBaseLayoutLookupManager As String
    Friend _xmlFileNameBaseLayoutLookupManagerFactory As String
    Friend _xmlFileNameBaseLayoutNavBar As String
    Friend _xmlFileNameBaseLayoutNavBarFactory As String
    Friend _xmlFileNameBaseLayoutViewSchema As String
    ''' <summary>
    ''' In-memory copy of the config file, loaded by the constructor; GetValue and SetValue work
    ''' against it, and SetValue writes all of it back to the file.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    Private oDataSetACTForms As New DataSet

#End Region
#Region "Properties"
    ''' <summary>
    ''' Shared between workgroup members.
    ''' If True, the workgroup path is used for config files, else appdata is used.
    ''' Named workgroup but it is not used like a workgroup but more like a server
    ''' part of the RDP132.  We can put the config in a server shared location and then
    ''' all members of the group can read or write to that config.  Separate instance of 
    ''' GALLANEX.UI.IMPACT.V6.LAUNCHER.EXE will be needed for each UI project.
    ''' This properties controls the individual instance launcher mode location of where
    ''' the configuration file will be found. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SharedPreferences() As Boolean
        Get
            ' Only the stored text TRUE gives True; a missing preference, any other value, or a
            ' GetValue error all give False.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal value As Boolean)
            ' Stores the flag as the text TRUE or FALSE, which is what the getter tests for, and
            ' saves the config file at once through SetValue.
            SetValue("SharedPreferences", IIf(value, "TRUE", "FALSE"))
        End Set
    End Property

    Public Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal Value As String)
            _AppDataFolder = Value
            ' Setting the folder also creates it when missing, so assigning it in the constructor
            ' makes the directory exist before files are written there; the custom views and math
            ' functions folders follow the same rule.
            If Not Computer.FolderExists(_AppDataFolder) Then
                IO.Directory.CreateDirectory(_AppDataFolder)
            End If
        End Set
    End Property
    Public Property AppCustomViewsFolder() As String
        Get
            Return _AppCustomViewsFolder
        End Get
        Set(ByVal Value As String)
            _AppCustomViewsFolder = Value
            If Not Computer.FolderExists(_AppCustomViewsFolder) Then
                IO.Directory.CreateDirectory(_AppCustomViewsFolder)
            End If
        End Set
    End Property

    Public Property AppMathFunctionsFolder() As String
        Get
            Return _AppMathFunctionsFolder
        End Get
        Set(ByVal Value As String)
            _AppMathFunctionsFolder = Value
            If Not Computer.FolderExists(_AppMathFunctionsFolder) Then
                IO.Directory.CreateDirectory(_AppMathFunctionsFolder)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Retrieve Workgroup location for the System Data folder
    ''' this folder typically lives in the MIS Server
    ''' </summary>
    ''' <param name="ACTAPP"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property AppDataFolderNetwork(ByVal ACTAPP As Act.UI.ActApplication) As String
        Get
            ' Reads the path from the host framework's workgroup supplemental files; it does not
            ' depend on the local data folder or on the config file.
            Return ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
        End Get
    End Property
    ''' <summary>
    ''' Unlike the folder properties above, this setter does not create the directory.
    ''' </summary>
    Public Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFolder = Value
        End Set
    End Property
    Public Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFilesFolder = Value
        End Set
    End Property
    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal Value As String)
            _AppConfigFilename = Value
        End Set
    End Property

#Region "User Control Layouts"
    Public Property xmlFileNameBaseLayoutLookupManagerFactory() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManagerFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutLookupManagerFactory = Value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutLookupManager() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManager
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutLookupManager = Value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutNavBarFactory() As String
        Get
            Return _xmlFileNameBaseLayoutNavBarFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutNavBarFactory = Value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutNavBar() As String
        Get
            Return _xmlFileNameBaseLayoutNavBar
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutNavBar = Value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutViewSchema() As String
        Get
            Return _xmlFileNameBaseLayoutViewSchema
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutViewSchema = Value
        End Set
    End Property
#End Region

    '=========================================================
    ' formula builder colors
    '-------------------------------------------------------
    Public Property FormulaResultsNonActiveBackground() As Color
        Get
            Return _FormulaResultsNonActiveBackground
        End Get
        Set(ByVal value As Color)
            _FormulaResultsNonActiveBackground = value
            ' The color is stored as its ARGB integer, which reaches SetValue as text;
            ' Color.LightYellow, for example, is stored as -32, that is 0xFFFFFFE0 read as a
            ' signed 32-bit value. Each of these color setters saves the config file every time it
            ' is used.
            SetValue("FormulaResultsNonActiveBackground", CInt(value.ToArgb))
        End Set
    End Property
    Public Property FormulaFieldNonActiveBackground() As Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal value As Color)
            _FormulaFieldNonActiveBackground = value
            SetValue("FormulaFieldNonActiveBackground", CInt(value.ToArgb))
        End Set
    End Property
    Public Property FormulaResultsActiveBackground() As Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal value As Color)
            _FormulaResultsActiveBackground = value
            SetValue("FormulaResultsActiveBackground", CInt(value.ToArgb))
        End Set
    End Property
    Public Property FormulaFieldActiveBackground() As Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal value As Color)
            _FormulaFieldActiveBackground = value
            SetValue("FormulaFieldActiveBackground", CInt(value.ToArgb))
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    '''Date created : 4/2/2011
    '''Reason : Initialize file locations for lookups, forms, etc.  This
    '''class is now used as a resource to where everything is saved or readed
    '''    9/15/2011 - Adding common configuration file.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal sAppDataFolder As String)
        ' Any failure below is logged and swallowed, so the object can exist with only the paths
        ' and values set before the failing step.
        Try
            ' When the support folder under the preference path is missing, the two upgrade
            ' routines run in this order, before any path here is set up.
            If Not System.IO.Directory.Exists(GallanexEnumorators.GetPreferencePath & GallanexEnumorators.GallanexSupportFolder) Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If
            ' sAppDataFolder must end with a path separator, because every path below is built by
            ' plain concatenation; with C:\Data\ the custom views folder becomes
            ' C:\Data\CustomViews\ and the nav bar layout C:\Data\CustomViews\NavBarLayout.xml.
            AppDataFolder = sAppDataFolder
            '------------------------------------------------------------
            ' init config file
            AppConfigFilename = AppDataFolder & "Gallanex.UI.Custom.v12.Config.xml"
            ' The view schema file sits directly in the data folder, not in CustomViews like the
            ' other layout files.
            xmlFileNameBaseLayoutViewSchema = AppDataFolder & "ViewSchema.xml"

            ' init sub folder static refs
            AppMathFunctionsFolder = sAppDataFolder & "MathFunctions\"
            ' The custom views folder must be set, which also creates it, before the layout paths
            ' below are built from it.
            AppCustomViewsFolder = sAppDataFolder & "CustomViews\"
            xmlFileNameBaseLayoutNavBar = AppCustomViewsFolder & "NavBarLayout.xml"
            xmlFileNameBaseLayoutNavBarFactory = AppCustomViewsFolder & "NavBarLayoutFactory.xml"
            xmlFileNameBaseLayoutLookupManager = AppCustomViewsFolder & "LookupManagerLayout.xml"
            xmlFileNameBaseLayoutLookupManagerFactory = AppCustomViewsFolder & "LookupManagerNavBarLayoutFactory.xml"

            ' A missing config file is replaced by one that holds only the two default rows.
            If Not System.IO.File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If
            Try
                ' The primary key on PreferenceName is what lets GetValue and SetValue use
                ' Rows.Find, which throws on a table without a primary key.
                oDataSetConfig.ReadXml(AppConfigFilename)
                Dim pk(0) As DataColumn
                pk(0) = oDataSetConfig.Tables(0).Columns("PreferenceName")
                oDataSetConfig.Tables(0).PrimaryKey = pk
            Catch ex As Exception
                ' A file that cannot be read is deleted and rebuilt with the defaults, so its
                ' stored preferences are lost; Reset clears whatever the failed read left in the
                ' dataset before the new file is read.
                IO.File.Delete(AppConfigFilename)
                CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(AppConfigFilename)
                Dim pk(0) As DataColumn
                pk(0) = oDataSetConfig.Tables(0).Columns("PreferenceName")
                oDataSetConfig.Tables(0).PrimaryKey = pk
            End Try
            '------------------------------------------------------------
            '-------------
            ' formula builder colors
            If GetValue("FormulaFieldActiveBackground") <> String.Empty Then FormulaFieldActiveBackground = Color.FromArgb(GetValue("FormulaFieldActiveBackground"))
            ' Each stored color is applied only when its preference has a value; an empty result
            ' for a missing row, or Nothing after an error, compares equal to String.Empty and
            ' skips the assignment. The text is converted back to an integer for Color.FromArgb,
            ' and assigning through the property saves the config file again.
            If GetValue("FormulaResultsActiveBackground") <> String.Empty Then FormulaResultsActiveBackground = Color.FromArgb(GetValue("FormulaResultsActiveBackground"))
            If GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then FormulaFieldNonActiveBackground = Color.FromArgb(GetValue("FormulaFieldNonActiveBackground"))
            If GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then FormulaResultsNonActiveBackground = Color.FromArgb(GetValue("FormulaResultsNonActiveBackground"))
            '-------------

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a new config file with id, PreferenceName and PreferenceValue columns and two default
    ''' rows, overwriting whatever is at AppConfigFilename; the constructor calls it when that file
    ''' is missing or unreadable.
    ''' </summary>
    Public Sub CreateConfigXMlFile()

        Dim ds As New DataSet
        Dim dtConfig As New DataTable(ConfigTableName)
        Dim Col As DataColumn

        ' id only numbers the rows; lookups use PreferenceName, the key, so adding a second row
        ' with the same name would be rejected.
        Col = dtConfig.Columns.Add("id", System.Type.GetType("System.Int32"))
        Col.AutoIncrement = True
        dtConfig.Columns.Add("PreferenceName", System.Type.GetType("System.String"))
        dtConfig.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))

        Dim pk(0) As DataColumn
        pk(0) = dtConfig.Columns("PreferenceName")
        dtConfig.PrimaryKey = pk

        Dim dr As DataRow
        dr = dtConfig.NewRow()
        dr("PreferenceName") = "MasterSwitch"
        dr("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(dr)
        dr = dtConfig.NewRow()
        dr("PreferenceName") = "AutoLogon"
        dr("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(dr)
        ds.Tables.Add(dtConfig)

        ' The schema is written with the data so that later reads rebuild the columns with their
        ' types rather than inferring them; SetValue's later writes leave the schema out.
        ds.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        ds.Tables.Remove(dtConfig)
        ds.Dispose()
    End Sub

    <DebuggerStepThrough()> _
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim dr As DataRow
            ' The name is trimmed before the lookup, as SetValue does when storing names, so
            ' padded names find the same row.
            dr = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            ' A missing row and a null value both give an empty string, which callers treat as the
            ' not-set signal.
            If dr Is Nothing Then
                Return String.Empty
            ElseIf dr("PreferenceValue") Is System.DBNull.Value Then
                Return String.Empty
            End If
            Return dr("PreferenceValue")
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Errors, such as the config table never having been loaded, are logged and give
            ' Nothing rather than an empty string.
            Return Nothing
        End Try
    End Function

    <DebuggerStepThrough()> _
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim dr As DataRow
            ' Inserts a row for a new name or overwrites the value of an existing one, with the
            ' name trimmed as in GetValue.
            dr = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then
                Dim NewRow As DataRow
                NewRow = oDataSetConfig.Tables(ConfigTableName).NewRow()
                NewRow("PreferenceName") = AttributeName.Trim
                NewRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(NewRow)
            Else
                dr("PreferenceValue") = Value
            End If
            ' Before writing, waits while Computer.FileInUse reports the file busy, checking every
            ' 100 ms; the counter ends the wait after 51 sleeps, about 5.1 seconds, and the file
            ' is written then anyway.
            Dim x As Integer = 0
            Do Until Not Computer.FileInUse(AppConfigFilename)
                Threading.Thread.Sleep(100)
                x += 1
                If x > 50 Then Exit Do
            Loop
            ' The whole table is written on every call, without the schema.
            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception
            ' On any failure, including one while updating the row, waits one second and tries the
            ' write once more; Nothing is returned whether or not the retry works, and only a
            ' failed retry is logged.
            Threading.Thread.Sleep(1000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex1 As Exception
                LogError.Write(ex1, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' This is a custom table that stores all the custom entities as tab, views or calendars
    ''' It is also used to detect if the Custom Views List form is needed by hosting projects
    ''' As of 03/29/2015, Gallanex.ui.launcher.v12 using this.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSubEntitiesDataSet(HostFramework As Act.Framework.ActFramework) As DataSet
        Dim FileNameandPath As String
        ' The file always lives in the custom views folder, so the constructor must have set that
        ' folder before this is called.
        FileNameandPath = AppCustomViewsFolder & "CustomViews.xml"
        Try
            Dim ds As New DataSet
            ' Both branches end in SyncSubEntitiesDataSet, which changes ds in place and saves it;
            ' a missing file is first created with an empty table so the sync has a table to fill.
            If Not System.IO.File.Exists(FileNameandPath) Then
                ds = CreateSubEntitiesDataset(FileNameandPath)
                SyncSubEntitiesDataSet(HostFramework, ds)
            Else
                ' XmlReadMode.Auto uses the schema that SaveSubEntitiesDataSet writes into the
                ' file, so the Guid, byte array and Boolean columns come back with their types.
                ds.ReadXml(FileNameandPath, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, ds)
            End If
            ' A file with no CalendarSwitch column gets all five calendar columns at once,
            ' since they are added as a set. The sync normally adds them before it saves;
            ' this check covers a dataset the sync left without them.
            AddCalendarColumns(ds)

            Return ds

        Catch ex As Exception
            ' Any failure returns a new, empty table, and CreateSubEntitiesDataset also overwrites
            ' the file on disk with it, so the stored rows are discarded.
            Return CreateSubEntitiesDataset(FileNameandPath)
        End Try
    End Function
    ''' <summary>
    ''' This dataset is persisted to a file
    ''' </summary>
    ''' <param name="dataset"></param>
    ''' <remarks></remarks>
    Public Sub SaveSubEntitiesDataSet(ByVal dataset As System.Data.DataSet)
        Dim FileNameandPath As String
        FileNameandPath = AppCustomViewsFolder & "CustomViews.xml"
        Try
            ' The schema is written with the data so GetSubEntitiesDataSet reads the columns back
            ' with their types; errors are only logged, so the caller is not told of a failed
            ' save.
            dataset.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveSubEntitiesDataSet")
        End Try

    End Sub
    ''' <summary>
    ''' Called from GetSubEntitiesDataSet
    ''' Private Const SubEntities As String = "SubEntities"
    ''' Private Const ForeignEntity As String = "ForeignEntity"
    ''' Private Const StaticEntity As String = "StaticEntity"
    ''' Private Const CustomEntities As String = "CustomEntities"
    ''' </summary>
    ''' <remarks></remarks>
    Public Function CreateSubEntitiesDataset(ByVal FileNameandPath As String) As DataSet
        ' Builds the empty CustomViews table, writes it to the given path over any file there, and
        ' returns it; the table has no primary key, so the sync matches rows by Name.
        Dim ds As New DataSet
        Dim oDataSubEntities As New DataTable("CustomViews")

        Try
            oDataSubEntities.Columns.Add("ID", System.Type.GetType("System.Guid"))
            oDataSubEntities.Columns.Add("icon", System.Type.GetType("System.Byte[]"))
            oDataSubEntities.Columns.Add("bitmap", System.Type.GetType("System.Byte[]"))
            oDataSubEntities.Columns.Add("DisplayName", System.Type.GetType("System.String"))
            oDataSubEntities.Columns.Add("Name", System.Type.GetType("System.String"))
            oDataSubEntities.Columns.Add("Description", System.Type.GetType("System.String"))
            oDataSubEntities.Columns.Add("EntityType", System.Type.GetType("System.String"))
            oDataSubEntities.Columns.Add("Tab", System.Type.GetType("System.Boolean"))
            oDataSubEntities.Columns.Add("Menu", System.Type.GetType("System.Boolean"))
            oDataSubEntities.Columns.Add("View", System.Type.GetType("System.Boolean"))
            oDataSubEntities.Columns.Add("Widget", System.Type.GetType("System.Boolean"))
            oDataSubEntities.Columns.Add("CalendarSwitch", System.Type.GetType("System.Boolean"))
            oDataSubEntities.Columns.Add("CalendarDataEntryForm", System.Type.GetType("System.String"))
            oDataSubEntities.Columns.Add("CalendarStartDate", System.Type.GetType("System.String"))
            oDataSubEntities.Columns.Add("CalendarEndDate", System.Type.GetType("System.String"))
            oDataSubEntities.Columns.Add("CalendarDescription", System.Type.GetType("System.String"))
            ds.Tables.Add(oDataSubEntities)
            ds.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return ds
        Catch ex As Exception
            ' A failed write is not logged, and the caller still gets the dataset, whose table was
            ' added before the write.
            Return ds
        End Try

    End Function
    Public Sub SyncSubEntitiesDataSet(HostFramework As Act.Framework.ActFramework, ByVal ds As DataSet)
        Try
            ' A Nothing dataset is ignored and nothing is saved.
            If ds Is Nothing Then
                Exit Sub
            End If
            ' A dataset without the CustomViews table gets a new empty one after the user is told;
            ' CreateSubEntitiesDataset also rewrites the file on disk.
            If ds.Tables("CustomViews") Is Nothing Then
                MessageBox.Show(String.Concat("A preference file is corrupted and will be recreated : ", AppCustomViewsFolder & "CustomViews.xml"), NameOf(Preferences_StandAlone), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Dim FileNameandPath As String = AppCustomViewsFolder & "CustomViews.xml"
                ' Copy is needed because a DataTable can belong to only one DataSet, and the new
                ' table is still owned by the set that CreateSubEntitiesDataset returned.
                ds.Tables.Add(CreateSubEntitiesDataset(FileNameandPath).Tables("CustomViews").Copy())

            End If
            ' A table without the calendar columns gets them here, so the new rows below can set
            ' them.
            AddCalendarColumns(ds)
            Dim DataRowExists As Boolean = False
            Dim dr As DataRow
            ' The host framework's custom sub-entities decide the rows: the first pass adds or
            ' refreshes a row for each entity, and the second removes rows whose entity is no
            ' longer listed.
            Dim CustomSubEntites() As CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomSubEntities

            For Each CustomEntity As CustomEntityDescriptor In CustomSubEntites
                DataRowExists = False
                For Each dr In ds.Tables("CustomViews").Rows
                    ' Names are compared without regard to case by upper-casing both sides, so a
                    ' stored row named PROJECTS matches an entity named Projects; only the first
                    ' matching row is refreshed.
                    If dr("Name").ToString.ToUpper = CustomEntity.Name.ToString.ToUpper Then
                        DataRowExists = True
                        dr("DisplayName") = CustomEntity.DisplayName
                        dr("Description") = CustomEntity.Description
                        ' AcceptChanges marks the refreshed row as unchanged, so the edit is not
                        ' reported as a pending change to later users of the dataset.
                        dr.AcceptChanges()
                        Exit For
                    End If
                Next
                If Not DataRowExists Then
                    ' A new entity gets a fresh Guid and the embedded default icon and bitmap, and
                    ' it shows as a tab and a view, with menu, widget and calendar off.
                    Dim nr As DataRow = ds.Tables("CustomViews").NewRow()
                    nr("ID") = Guid.NewGuid
                    nr("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.ico"))
                    nr("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)
                    nr("DisplayName") = CustomEntity.DisplayName
                    nr("Name") = CustomEntity.Name
                    nr("Description") = CustomEntity.Description
                    nr("EntityType") = CustomEntity.EntityType.ToString
                    nr("Tab") = True
                    nr("Menu") = False
                    nr("View") = True
                    nr("Widget") = False
                    nr("CalendarSwitch") = False
                    nr("CalendarDataEntryForm") = String.Empty
                    nr("CalendarStartDate") = String.Empty
                    nr("CalendarEndDate") = String.Empty
                    nr("CalendarDescription") = String.Empty
                    ds.Tables("CustomViews").Rows.Add(nr)
                End If
            Next
            If ds.Tables.Count <> 0 Then
                Dim dr_collection As ArrayList = New ArrayList
                ' Rows to drop are collected first and removed afterwards, because removing by
                ' index inside this loop would shift the remaining rows and skip one.
                For i As Integer = 0 To ds.Tables("CustomViews").Rows.Count - 1
                    DataRowExists = False
                    dr = ds.Tables("CustomViews").Rows(i)
                    ' The entity list is fetched again for each row, and a row stays only if its
                    ' Name matches some entity by the same case-blind test; rows that share a name
                    ' are all kept.
                    For Each CustomEntity As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                        If dr("Name").ToString.ToUpper = CustomEntity.Name.ToString.ToUpper Then
                            DataRowExists = True
                            Exit For
                        End If
                    Next
                    If Not DataRowExists Then
                        dr_collection.Add(ds.Tables("CustomViews").Rows(i))
                    End If
                Next
                For i As Integer = 0 To dr_collection.Count - 1
                    ds.Tables("CustomViews").Rows.Remove(dr_collection(i))
                Next
                ' Accepts the removals and additions so the saved table has no pending changes,
                ' then writes it with its schema.
                ds.Tables("CustomViews").AcceptChanges()

                SaveSubEntitiesDataSet(ds)
            End If

        Catch ex As Exception
            ' Errors are logged and the file may be left unsaved, while the caller's dataset keeps
            ' the changes made before the failure.
            LogError.Write(ex, "SyncSubEntitiesDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the calendar columns to the CustomViews table where its CalendarSwitch column is missing;
    ''' they are added as a set.
    ''' </summary>
    Private Sub AddCalendarColumns(ByVal ds As DataSet)
        ' The calendar columns are handled as a group and only CalendarSwitch is checked, so a
        ' table that has it but lacks another calendar column is left as it is.
        If ds.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
            ds.Tables("CustomViews").Columns.Add("CalendarSwitch", System.Type.GetType("System.Boolean"))
            ds.Tables("CustomViews").Columns.Add("CalendarDataEntryForm", System.Type.GetType("System.String"))
            ds.Tables("CustomViews").Columns.Add("CalendarStartDate", System.Type.GetType("System.String"))
            ds.Tables("CustomViews").Columns.Add("CalendarEndDate", System.Type.GetType("System.String"))
            ds.Tables("CustomViews").Columns.Add("CalendarDescription", System.Type.GetType("System.String"))
        End If
    End Sub

#End Region

End Class
