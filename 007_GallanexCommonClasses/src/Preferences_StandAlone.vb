' Keeps application preferences as name/value rows in an XML-backed DataSet, and keeps a second
' XML file that lists the host's custom sub-entities with display options for each one. The
' constructor builds each folder and file path from one data folder. It creates the preference
' file when it is absent or unreadable, loads it, and then restores the four formula background
' colours from it. GetValue and SetValue are the access path to preference rows, and each SetValue
' rewrites the whole file on disk. GetSubEntitiesDataSet loads or creates the custom-views file,
' reconciles it with the sub-entities the ACT framework reports, and saves it back through
' SaveSubEntitiesDataSet.
Imports System.Windows.Forms
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Base.Base
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Imports System.Drawing.Imaging
Imports System.Web.HttpServerUtility

Public Class Preferences_StandAlone

    Dim AssemblyInfo As New AssemblyInfo

    ''' <summary>
    ''' Name of the preference table. It must match the table written by CreateConfigXMlFile,
    ''' because GetValue and SetValue look the table up by this name, while the constructor and
    ''' SetValue also address it as Tables(0).
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"

    Private _AppDataFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String
    Private _AppMathFunctionsFolder As String
    Private _AppCustomViewsFolder As String

    ''' <summary>
    ''' Reads True only when the stored value is exactly "TRUE", compared case-sensitively; a
    ''' missing row or an empty value reads as False. Setting it writes "TRUE" or "FALSE" and saves
    ''' the file at once.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal value As Boolean)
            SetValue("SharedPreferences", IIf(value = True, "TRUE", "FALSE"))
        End Set
    End Property

    Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal value As String)
            ' The folder is created on assignment, so any file written under it later has a parent
            ' directory; the custom-views and math-functions folders below follow the same
            ' pattern.
            _AppDataFolder = value
            If Not Gallanex.Common.Utilities.Computer.FolderExists(_AppDataFolder) Then
                Directory.CreateDirectory(_AppDataFolder)
            End If
        End Set
    End Property

    Property AppCustomViewsFolder() As String
        Get
            Return _AppCustomViewsFolder
        End Get
        Set(ByVal value As String)
            _AppCustomViewsFolder = value
            If Not Gallanex.Common.Utilities.Computer.FolderExists(_AppCustomViewsFolder) Then
                Directory.CreateDirectory(_AppCustomViewsFolder)
            End If
        End Set
    End Property

    Property AppMathFunctionsFolder() As String
        Get
            Return _AppMathFunctionsFolder
        End Get
        Set(ByVal value As String)
            _AppMathFunctionsFolder = value
            If Not Gallanex.Common.Utilities.Computer.FolderExists(_AppMathFunctionsFolder) Then
                Directory.CreateDirectory(_AppMathFunctionsFolder)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Takes the running ACT application and returns its workgroup supplemental-files path; nothing
    ''' is cached or created here.
    ''' </summary>
    ReadOnly Property AppDataFolderNetwork(ByVal ACTAPP As ActApplication) As String
        Get
            Return ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
        End Get
    End Property
    ''' <summary>
    ''' Stores the path only and creates no folder, unlike AppDataFolder.
    ''' </summary>
    Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFolder = value
        End Set
    End Property

    Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFilesFolder = value
        End Set
    End Property

    Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal value As String)
            _AppConfigFilename = value
        End Set
    End Property

    ''' <summary>
    ''' Full path of a layout XML file, built in the constructor; only the string is stored, and the
    ''' file itself is neither checked nor created.
    ''' </summary>
    Friend _xmlFileNameBaseLayoutLookupManagerFactory As String
    Property xmlFileNameBaseLayoutLookupManagerFactory() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManagerFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutLookupManagerFactory = value
        End Set
    End Property

    Friend _xmlFileNameBaseLayoutLookupManager As String
    Property xmlFileNameBaseLayoutLookupManager() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManager
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutLookupManager = value
        End Set
    End Property

    Friend _xmlFileNameBaseLayoutNavBarFactory As String
    Property xmlFileNameBaseLayoutNavBarFactory() As String
        Get
            Return _xmlFileNameBaseLayoutNavBarFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutNavBarFactory = value
        End Set
    End Property

    Friend _xmlFileNameBaseLayoutNavBar As String
    Property xmlFileNameBaseLayoutNavBar() As String
        Get
            Return _xmlFileNameBaseLayoutNavBar
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutNavBar = value
        End Set
    End Property

    Friend _xmlFileNameBaseLayoutViewSchema As String
    Property xmlFileNameBaseLayoutViewSchema() As String
        Get
            Return _xmlFileNameBaseLayoutViewSchema
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutViewSchema = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the preference table loaded in the constructor; GetValue and SetValue read and write
    ''' its rows, and SetValue serializes it back to AppConfigFilename.
    ''' </summary>
    Private oDataSetConfig As DataSet = New DataSet()
    Private oDataSetACTForms As DataSet = New DataSet()

    ''' <summary>
    ''' These defaults stay in effect when the preference file holds no stored value for the
    ''' matching colour.
    ''' </summary>
    Private _FormulaFieldActiveBackground As Color = System.Drawing.Color.LightYellow
    Private _FormulaResultsActiveBackground As Color = System.Drawing.Color.LightGreen
    Private _FormulaFieldNonActiveBackground As Color = System.Drawing.Color.WhiteSmoke
    Private _FormulaResultsNonActiveBackground As Color = System.Drawing.Color.WhiteSmoke

    ''' <summary>
    ''' Every path is formed by plain concatenation, so sAppDataFolder is expected to end with a
    ''' directory separator; without one, names such as "MathFunctions\" are joined onto the last
    ''' folder name instead of placed inside it. Any exception is logged and swallowed, which leaves
    ''' the object only partly initialised.
    ''' </summary>
    Sub New(ByVal sAppDataFolder As String)
        Try

            AppDataFolder = sAppDataFolder
            ' The config path must be assigned before CreateConfigXMlFile runs, because that
            ' method writes to AppConfigFilename.
            AppConfigFilename = AppDataFolder & "Gallanex.UI.Custom.v4.Config.xml"
            xmlFileNameBaseLayoutViewSchema = AppDataFolder & "ViewSchema.xml"

            AppMathFunctionsFolder = sAppDataFolder & "MathFunctions\"
            AppCustomViewsFolder = sAppDataFolder & "CustomViews\"
            xmlFileNameBaseLayoutNavBar = AppCustomViewsFolder & "NavBarLayout.xml"
            xmlFileNameBaseLayoutNavBarFactory = AppCustomViewsFolder & "NavBarLayoutFactory.xml"
            xmlFileNameBaseLayoutLookupManager = AppCustomViewsFolder & "LookupManagerLayout.xml"
            xmlFileNameBaseLayoutLookupManagerFactory = AppCustomViewsFolder & "LookupManagerNavBarLayoutFactory.xml"

            ' A new file holds only the MasterSwitch and AutoLogon rows written by
            ' CreateConfigXMlFile.
            If File.Exists(AppConfigFilename) = False Then
                CreateConfigXMlFile()
            End If

            ' The key is set after every read because files rewritten by SetValue carry no schema.
            ' Without a primary key on PreferenceName, Rows.Find in GetValue and SetValue throws
            ' and every lookup falls into their error paths.
            Try
                oDataSetConfig.ReadXml(AppConfigFilename)
                'using presaved dataset
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                'get corrupted file
                File.Delete(AppConfigFilename)
                ' An unreadable file is replaced by the two-row default, so all stored preferences
                ' are lost. Reset clears whatever the failed read left behind, so the reread
                ' starts from an empty DataSet.
                CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(AppConfigFilename)
                'using presaved dataset
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            ' Stored colours are ARGB integers kept as text: LightYellow is stored as "-32"
            ' (0xFFFFFFE0 as a signed Int32), and the string is converted back to Integer for
            ' FromArgb. Assigning through the property calls SetValue, so each restored colour
            ' also rewrites the file.
            If GetValue("FormulaFieldActiveBackground") <> String.Empty Then FormulaFieldActiveBackground = System.Drawing.Color.FromArgb(GetValue("FormulaFieldActiveBackground"))
            If GetValue("FormulaResultsActiveBackground") <> String.Empty Then FormulaResultsActiveBackground = System.Drawing.Color.FromArgb(GetValue("FormulaResultsActiveBackground"))
            If GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then FormulaFieldNonActiveBackground = System.Drawing.Color.FromArgb(GetValue("FormulaFieldNonActiveBackground"))
            If GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then FormulaResultsNonActiveBackground = System.Drawing.Color.FromArgb(GetValue("FormulaResultsNonActiveBackground"))

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Each colour setter updates the field and saves ToArgb through SetValue, so the next
    ''' constructor restores the colour; the Integer is converted to a string implicitly.
    ''' </summary>
    Property FormulaResultsNonActiveBackground() As Color
        Get
            Return _FormulaResultsNonActiveBackground
        End Get
        Set(ByVal aColor As Color)
            _FormulaResultsNonActiveBackground = aColor
            SetValue("FormulaResultsNonActiveBackground", aColor.ToArgb)
        End Set
    End Property

    Property FormulaFieldNonActiveBackground() As Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal aColor As Color)
            _FormulaFieldNonActiveBackground = aColor
            SetValue("FormulaFieldNonActiveBackground", aColor.ToArgb)
        End Set
    End Property

    Property FormulaResultsActiveBackground() As Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal aColor As Color)
            _FormulaResultsActiveBackground = aColor
            SetValue("FormulaResultsActiveBackground", aColor.ToArgb)
        End Set
    End Property

    Property FormulaFieldActiveBackground() As Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal aColor As Color)
            _FormulaFieldActiveBackground = aColor
            SetValue("FormulaFieldActiveBackground", aColor.ToArgb)
        End Set
    End Property

    ''' <summary>
    ''' Builds the default preference table in a separate DataSet and writes it, with its schema, to
    ''' AppConfigFilename, replacing any existing file. It leaves oDataSetConfig untouched, and the
    ''' constructor reads the file afterwards.
    ''' </summary>
    Sub CreateConfigXMlFile()
        Dim myDataSet As New DataSet()
        Dim myDataRow As DataRow

        'Create the configurations schema table
        Dim myDataTable As New DataTable(ConfigTableName)
        Dim myDataColumn As DataColumn

        Dim pk(0) As DataColumn
        ' The id column only numbers rows; lookups go through PreferenceName, which is made the
        ' primary key below.
        myDataColumn = myDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        myDataColumn.AutoIncrement = True
        myDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        myDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        pk(0) = myDataTable.Columns("PreferenceName")
        myDataTable.PrimaryKey = pk
        'Non shared Configs
        myDataRow = myDataTable.NewRow
        ' The seeded names are primary key values, so adding a second row with the same name would
        ' throw a ConstraintException on Rows.Add.
        myDataRow("PreferenceName") = "MasterSwitch"
        myDataRow("PreferenceValue") = "FALSE"
        myDataTable.Rows.Add(myDataRow)
        myDataRow = myDataTable.NewRow
        myDataRow("PreferenceName") = "AutoLogon"
        myDataRow("PreferenceValue") = "TRUE"
        myDataTable.Rows.Add(myDataRow)

        myDataSet.Tables.Add(myDataTable)

        ' Create the XML File based on the table contents.
        myDataSet.WriteXml(AppConfigFilename, System.Data.XmlWriteMode.WriteSchema)

        myDataSet.Tables.Remove(myDataTable)
        myDataSet.Dispose()
    End Sub

    ''' <summary>
    ''' Trims the name, finds the row by primary key and returns its PreferenceValue as text. A
    ''' missing row and a DBNull value both return String.Empty, so callers cannot tell an unset
    ''' preference from one stored as empty.
    ''' </summary>
    Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim myDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If myDataRow Is Nothing Then
                Return String.Empty
            Else
                If myDataRow.Item("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    Return myDataRow.Item("PreferenceValue")
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' On an exception, such as a missing table or primary key, the error is logged and
            ' Nothing is returned. VB string comparison treats Nothing as equal to String.Empty,
            ' so the constructor's checks skip it like an unset value.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Inserts or updates the row for the trimmed name in memory first, then rewrites the whole
    ''' preference file, so the in-memory value changes even when the write fails. It returns Value
    ''' only when the first write succeeds; otherwise it returns Nothing, also when the retry write
    ''' succeeds.
    ''' </summary>
    Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try

            Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                Dim myDataRow As DataRow
                myDataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                ' The lookup above trims the name, and so does a new row.
                myDataRow("PreferenceName") = AttributeName.Trim
                myDataRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(myDataRow)
            Else
                oDataRow.Item("PreferenceValue") = Value
            End If
            ' Polls up to 51 times at 100 ms, about 5.1 seconds, while the file is in use, then
            ' writes whether or not it was released.
            Dim iCounter As Integer = 0
            While (Gallanex.Common.Utilities.Computer.FileInUse(AppConfigFilename))
                System.Threading.Thread.Sleep(100)
                iCounter = iCounter + 1
                If iCounter > 50 Then
                    Exit While
                End If
            End While
            ' WriteXml without a mode omits the schema, which is why the constructor sets the
            ' primary key again after reading.
            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception
            ' A failed write, or any other exception above, gets one retry after a fixed
            ' five-second pause; if the retry also fails, the error is logged.
            System.Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch e As Exception
                Gallanex.Common.Utilities.LogError.Write(e, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads CustomViews.xml when present, or creates an empty one, and in both cases syncs it with
    ''' the host's custom sub-entities, which also saves the file. If anything throws, a new empty
    ''' dataset is returned, and creating it overwrites the file on disk with an empty table.
    ''' </summary>
    Function GetSubEntitiesDataSet(ByVal HostFramework As ActFramework) As DataSet
        Dim FileNameandPath As String = AppCustomViewsFolder & "CustomViews.xml"
        Try
            Dim dsMain As New DataSet
            If File.Exists(FileNameandPath) = False Then
                dsMain = CreateSubEntitiesDataset(FileNameandPath)
                'put custom sub entities into dataset for future use.
                SyncSubEntitiesDataSet(HostFramework, dsMain)
            Else
                ' XmlReadMode.Auto picks up the schema embedded by SaveSubEntitiesDataSet, so the
                ' Guid, byte array and Boolean column types survive the round trip.
                dsMain.ReadXml(FileNameandPath, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, dsMain)
            End If

            'adding new columns for custom standard view options
            AddCalendarColumns(dsMain)

            Return dsMain
        Catch ex As Exception
            Return CreateSubEntitiesDataset(FileNameandPath)
        End Try
    End Function

    ''' <summary>
    ''' Writes the dataset with its schema to CustomViews.xml; errors are logged and not rethrown,
    ''' so callers cannot tell whether the save happened.
    ''' </summary>
    Sub SaveSubEntitiesDataSet(ByVal dataset As DataSet)
        Dim FileNameandPath As String = AppCustomViewsFolder & "CustomViews.xml"
        Try
            dataset.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveSubEntitiesDataSet")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the CustomViews table with the full column set, including the calendar columns, and
    ''' writes it empty to FileNameandPath. If a step fails, the dataset is still returned, possibly
    ''' without the table, in which case later lookups of Tables("CustomViews") yield Nothing.
    ''' </summary>
    Function CreateSubEntitiesDataset(ByVal FileNameandPath As String) As DataSet
        Dim ds As New DataSet
        Dim dt As New DataTable("CustomViews")
        Try
            dt.Columns.Add("ID", Type.GetType("System.Guid"))
            ' Byte array columns are written to the XML as base64 text, which is how the icon and
            ' bitmap images are stored.
            dt.Columns.Add("icon", Type.GetType("System.Byte[]"))
            dt.Columns.Add("bitmap", Type.GetType("System.Byte[]"))
            dt.Columns.Add("DisplayName", Type.GetType("System.String"))
            dt.Columns.Add("Name", Type.GetType("System.String"))
            dt.Columns.Add("Description", Type.GetType("System.String"))
            dt.Columns.Add("EntityType", Type.GetType("System.String"))
            dt.Columns.Add("Tab", Type.GetType("System.Boolean"))
            dt.Columns.Add("Menu", Type.GetType("System.Boolean"))
            dt.Columns.Add("View", Type.GetType("System.Boolean"))
            dt.Columns.Add("Widget", Type.GetType("System.Boolean"))

            'adding new columns for custom standard view options
            dt.Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            dt.Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            dt.Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            dt.Columns.Add("CalendarDescription", Type.GetType("System.String"))

            ds.Tables.Add(dt)
            ds.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)

            Return ds

        Catch ex As Exception
            Return ds
        End Try
    End Function

    'sync the xml containing the custom entities
    Sub SyncSubEntitiesDataSet(ByVal HostFramework As ActFramework, ByVal ds As DataSet)
        ' Reconciles the CustomViews table with the sub-entities the ACT framework reports.
        ' Existing rows keep their user options and refresh their text, entities without a row get
        ' new rows, and rows whose entity is gone are dropped; then the result is saved.
        Try
            If ds Is Nothing Then
                Exit Sub
            End If
            ' A file that loaded but lacks the CustomViews table gets a newly created empty table;
            ' CreateSubEntitiesDataset also rewrites the file on disk.
            If ds.Tables("CustomViews") Is Nothing Then
                System.Windows.Forms.MessageBox.Show("A preference file is corrupted and will be recreated : " & AppCustomViewsFolder & "CustomViews.xml", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Dim file As String = AppCustomViewsFolder & "CustomViews.xml"
                ' ds is passed ByVal, so the recreated table is added to the caller's dataset.
                ds.Tables.Add(Me.CreateSubEntitiesDataset(file).Tables("CustomViews").Copy())
            End If
            ' Must run before rows are filled below. New rows set the four calendar columns, and
            ' an older file without them would make those assignments throw; existing rows get
            ' DBNull in the added columns.
            AddCalendarColumns(ds)

            'While we are syncronising the file, if we find an object we are looking for, we flag it here.
            Dim bFoundExisting As Boolean = False
            'The table is kept up to date when adding new custom objects.

            'add any new changes
            For Each CEDesc As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                bFoundExisting = False
                For Each row As DataRow In ds.Tables("CustomViews").Rows
                    ' Names match ignoring case, so "Project" and "PROJECT" count as the same
                    ' entity. Only DisplayName and Description are refreshed, which keeps the
                    ' row's Tab, Menu, View, Widget and calendar options.
                    If row("Name").ToString.ToUpper = CEDesc.Name.ToString.ToUpper Then
                        bFoundExisting = True
                        row("DisplayName") = CEDesc.DisplayName
                        row("Description") = CEDesc.Description
                        row.AcceptChanges()
                        Exit For
                    End If
                Next
                If bFoundExisting = False Then
                    ' Create new row and add it to the view(custom object in this case) table.
                    Dim newrow As DataRow = ds.Tables("CustomViews").NewRow
                    ' New rows get a new Guid, the embedded toolkit icon and bitmap, and default
                    ' visibility: shown as a tab and a view, not in a menu or as a widget, with
                    ' calendar options off.
                    newrow("ID") = Guid.NewGuid
                    newrow("icon") = Gallanex.Common.Utilities.Images.ConvertIconToBytes(Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.ico"))
                    newrow("bitmap") = Gallanex.Common.Utilities.Images.ConvertImageToBytes(Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp"), ImageFormat.Bmp)
                    newrow("DisplayName") = CEDesc.DisplayName
                    newrow("Name") = CEDesc.Name
                    newrow("Description") = CEDesc.Description
                    newrow("EntityType") = CEDesc.EntityType.ToString
                    newrow("Tab") = True
                    newrow("Menu") = False
                    newrow("View") = True
                    newrow("Widget") = False
                    'new ones for standard views
                    newrow("CalendarSwitch") = False
                    newrow("CalendarStartDate") = String.Empty
                    newrow("CalendarEndDate") = String.Empty
                    newrow("CalendarDescription") = String.Empty
                    ds.Tables("CustomViews").Rows.Add(newrow)
                End If
            Next

            'delete subentities that no longer exist
            If ds.Tables.Count <> 0 Then
                ' Rows are collected first and removed after the scan, because removing while
                ' indexing by rowcount would shift later rows and skip one. For example, rows A, B
                ' and C checked against entities A and C collect only B, and A and C remain.
                Dim CustomEntityRowstobeDeleted As New ArrayList
                For rowcount As Integer = 0 To ds.Tables("CustomViews").Rows.Count - 1
                    bFoundExisting = False
                    Dim FileRow As DataRow
                    FileRow = ds.Tables("CustomViews").Rows(rowcount)
                    'Get the custom entities in the database
                    For Each CEDesc As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                        If FileRow("Name").ToString.ToUpper = CEDesc.Name.ToString.ToUpper Then
                            bFoundExisting = True
                            Exit For
                        End If
                    Next
                    If bFoundExisting = False Then
                        CustomEntityRowstobeDeleted.Add(ds.Tables("CustomViews").Rows(rowcount))
                    End If
                Next
                For rowcount As Integer = 0 To CustomEntityRowstobeDeleted.Count - 1
                    ds.Tables("CustomViews").Rows.Remove(CustomEntityRowstobeDeleted(rowcount))
                Next
                ' AcceptChanges marks every remaining row as unchanged, and then the reconciled
                ' table is written through SaveSubEntitiesDataSet.
                ds.Tables("CustomViews").AcceptChanges()
                SaveSubEntitiesDataSet(ds)
            End If
        Catch ex As Exception
            ' Any failure during the sync is logged and swallowed, so the caller continues with
            ' whatever state ds had reached.
            Gallanex.Common.Utilities.LogError.Write(ex, "SyncSubEntitiesDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the calendar columns to the CustomViews table where its CalendarSwitch column is missing;
    ''' they are added as a set.
    ''' </summary>
    Private Sub AddCalendarColumns(ByVal ds As DataSet)
        ' The presence of CalendarSwitch alone decides; a table that has it but lacks one of the
        ' other three calendar columns is left as it is.
        If ds.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
            ds.Tables("CustomViews").Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            ds.Tables("CustomViews").Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            ds.Tables("CustomViews").Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            ds.Tables("CustomViews").Columns.Add("CalendarDescription", Type.GetType("System.String"))
        End If
    End Sub

End Class
