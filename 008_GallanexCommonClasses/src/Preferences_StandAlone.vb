' Keeps user preferences as name/value rows in one XML-backed DataSet, and a second XML file of
' custom sub-entity view settings, with every folder and layout path derived from a single data
' folder. The constructor builds the paths, creating folders as needed. It then makes sure the
' config file exists, loads it (recreating it if the read fails) and restores four formula
' colours. GetValue and SetValue find rows by PreferenceName, and SetValue rewrites the whole file
' on each call. GetSubEntitiesDataSet loads or creates CustomViews.xml, and SyncSubEntitiesDataSet
' matches its rows to the host's custom sub-entities and saves them.
Imports System.IO
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Utilities

Public Class Preferences_StandAlone

    ''' <summary>
    ''' GetValue, SetValue and CreateConfigXMlFile address the table by this name, while the
    ''' constructor uses Tables(0); both reach the same table when the file has a single table with
    ''' this name, as CreateConfigXMlFile writes it.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"

#Region "Member Variables"
    ''' <summary>
    ''' Every derived path is built by plain concatenation, so this value must end in a path
    ''' separator; with "C:\Data\" the maths folder becomes "C:\Data\MathFunctions\".
    ''' </summary>
    Private _AppDataFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String

    Private AssemblyInfo As New AssemblyInfo

    Private _AppMathFunctionsFolder As String
    Private _AppCustomViewsFolder As String
    ''' <summary>
    ''' These defaults stay in effect unless the constructor finds a stored ARGB value under the
    ''' matching preference name.
    ''' </summary>
    Private _FormulaFieldActiveBackground As Color = Color.LightYellow
    Private _FormulaResultsActiveBackground As Color = Color.LightGreen
    Private _FormulaFieldNonActiveBackground As Color = Color.WhiteSmoke
    Private _FormulaResultsNonActiveBackground As Color = Color.WhiteSmoke
    Friend _xmlFileNameBaseLayoutLookupManager As String
    Friend _xmlFileNameBaseLayoutLookupManagerFactory As String
    Friend _xmlFileNameBaseLayoutNavBar As String
    Friend _xmlFileNameBaseLayoutNavBarFactory As String
    Friend _xmlFileNameBaseLayoutViewSchema As String
    ''' <summary>
    ''' Holds the loaded preferences; after each load its first table is keyed on PreferenceName so
    ''' Rows.Find works in GetValue and SetValue.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    Private oDataSetACTForms As New DataSet
#End Region

#Region "Properties"

    ''' <summary>
    ''' Only the exact string "TRUE" yields True; a missing or null row gives an empty string and so
    ''' False.
    ''' </summary>
    Public Property SharedPreferences As Boolean
        Get
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            ' The setter persists immediately, because SetValue writes the whole config file to
            ' disk.
            SetValue("SharedPreferences", IIf(Value = True, "TRUE", "FALSE"))
        End Set
    End Property

    Public Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal Value As String)
            _AppDataFolder = Value
            ' Directory.CreateDirectory also creates missing parent folders, so a nested path
            ' works on first run.
            If Not Computer.FolderExists(_AppDataFolder) Then
                Directory.CreateDirectory(_AppDataFolder)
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
                Directory.CreateDirectory(_AppCustomViewsFolder)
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
                Directory.CreateDirectory(_AppMathFunctionsFolder)
            End If
        End Set
    End Property

    Public ReadOnly Property AppDataFolderNetwork(ByVal ACTAPP As ActApplication) As String
        Get
            ' Not cached: each read asks the passed application's framework for its workgroup
            ' path.
            Return ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
        End Get
    End Property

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
    Public Property FormulaResultsNonActiveBackground() As Color
        Get
            Return _FormulaResultsNonActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaResultsNonActiveBackground = Value
            ' ToArgb gives an Integer that becomes a decimal string, e.g. Color.LightYellow
            ' (FFFFFFE0) is stored as "-32"; the constructor reverses this with CInt and
            ' Color.FromArgb.
            SetValue("FormulaResultsNonActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldNonActiveBackground() As Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaFieldNonActiveBackground = Value
            SetValue("FormulaFieldNonActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaResultsActiveBackground() As Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaResultsActiveBackground = Value
            SetValue("FormulaResultsActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldActiveBackground() As Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaFieldActiveBackground = Value
            SetValue("FormulaFieldActiveBackground", Value.ToArgb)
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Any failure inside is logged and swallowed, so a caller may get an object whose later paths
    ''' or colours were never set.
    ''' </summary>
    Public Sub New(ByVal sAppDataFolder As String)
        Try

            AppDataFolder = sAppDataFolder
            AppConfigFilename = AppDataFolder & "Gallanex.UI.Custom.v5.Config.xml"
            xmlFileNameBaseLayoutViewSchema = AppDataFolder & "ViewSchema.xml"
            AppMathFunctionsFolder = sAppDataFolder & "MathFunctions\"
            AppCustomViewsFolder = sAppDataFolder & "CustomViews\"
            ' The layout paths are only composed here; none of these files is read or created by
            ' this class.
            xmlFileNameBaseLayoutNavBar = AppCustomViewsFolder & "NavBarLayout.xml"
            xmlFileNameBaseLayoutNavBarFactory = AppCustomViewsFolder & "NavBarLayoutFactory.xml"
            xmlFileNameBaseLayoutLookupManager = AppCustomViewsFolder & "LookupManagerLayout.xml"
            xmlFileNameBaseLayoutLookupManagerFactory = AppCustomViewsFolder & "LookupManagerNavBarLayoutFactory.xml"

            ' On first run, the default file must exist before ReadXml can load it.
            If Not File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If
            Try
                oDataSetConfig.ReadXml(AppConfigFilename)
                ' The key is set after every load, so Rows.Find works whether or not the file
                ' carried a schema; SetValue writes without one.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}

            Catch ex As Exception
                ' A file that cannot be read is deleted and rebuilt with only the two seed rows,
                ' so every stored preference is lost; Reset clears any tables left by the failed
                ' read.
                File.Delete(AppConfigFilename)
                CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(AppConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}

            End Try

            ' An empty result means the row is missing or null. Assigning through the property
            ' also calls SetValue, so each stored colour is written back to the file on every
            ' construction. A non-numeric value makes CInt throw, and the colours after it are
            ' skipped.
            If Me.GetValue("FormulaFieldActiveBackground") <> String.Empty Then
                Me.FormulaFieldActiveBackground = System.Drawing.Color.FromArgb(CInt(Me.GetValue("FormulaFieldActiveBackground")))
            End If

            If Me.GetValue("FormulaResultsActiveBackground") <> String.Empty Then
                Me.FormulaResultsActiveBackground = System.Drawing.Color.FromArgb(CInt(Me.GetValue("FormulaResultsActiveBackground")))
            End If

            If Me.GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then
                Me.FormulaFieldNonActiveBackground = System.Drawing.Color.FromArgb(CInt(Me.GetValue("FormulaFieldNonActiveBackground")))
            End If

            If Me.GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then
                Me.FormulaResultsNonActiveBackground = System.Drawing.Color.FromArgb(CInt(Me.GetValue("FormulaResultsNonActiveBackground")))
            End If


        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")


        End Try

    End Sub


    ''' <summary>
    ''' Overwrites AppConfigFilename with a table of an auto-increment id plus name and value, keyed
    ''' on name and seeded with two rows. WriteSchema keeps column types and the key for the next
    ''' load. AppConfigFilename must be set before this is called.
    ''' </summary>
    Public Sub CreateConfigXMlFile()

        Dim oDS As New DataSet
        Dim oDC As DataColumn
        Dim oDT As New DataTable(ConfigTableName)

        ' AutoIncrement starts at 0 by default, so the two seed rows get ids 0 and 1.
        oDC = oDT.Columns.Add("id", Type.GetType("System.Int32"))
        oDC.AutoIncrement = True
        oDT.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDT.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        oDT.PrimaryKey = New DataColumn() {oDT.Columns("PreferenceName")}

        Dim oDR As DataRow = oDT.NewRow
        oDR("PreferenceName") = "MasterSwitch"
        oDR("PreferenceValue") = "FALSE"
        oDT.Rows.Add(oDR)

        oDR = oDT.NewRow
        oDR("PreferenceName") = "AutoLogon"
        oDR("PreferenceValue") = "TRUE"
        oDT.Rows.Add(oDR)

        oDS.Tables.Add(oDT)
        oDS.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)

        oDS.Tables.Remove(oDT)
        oDS.Dispose()

    End Sub

    ''' <summary>
    ''' The name is trimmed and looked up through the primary key. A missing row or DBNull gives
    ''' String.Empty, while an exception (such as no table of that name) is logged and gives
    ''' Nothing.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim dr As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then
                Return String.Empty
            Else
                If dr("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    ' The cell's Object value is converted to String implicitly on return.
                    Return dr("PreferenceValue")
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Updates the row or inserts it, then writes the entire dataset; it returns Value when the
    ''' write succeeds and Nothing otherwise.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim dr As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then
                Dim ndr As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).NewRow
                ndr("PreferenceName") = AttributeName.Trim
                ndr("PreferenceValue") = Value
                ' New rows go into Tables(0), which is the same table as Tables(ConfigTableName)
                ' only while the file's sole table has that name.
                Me.oDataSetConfig.Tables(0).Rows.Add(ndr)
            Else
                dr("PreferenceValue") = Value
            End If
            ' Polls every 100 ms while the file is reported in use; once Count reaches 51 (about
            ' 5.1 seconds) it stops waiting and writes anyway.
            Dim Count As Integer = 0
            While Computer.FileInUse(Me.AppConfigFilename) = True
                Threading.Thread.Sleep(100)
                Count = Count + 1
                If Count > 50 Then
                    Exit While
                End If
            End While
            ' Written without WriteSchema, so the next load infers the columns, and the
            ' constructor then sets the key again.
            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value

        Catch ex As Exception
            ' Any failure, including one during the row update, triggers a five-second pause and
            ' one more write attempt; only a failure of that second attempt is logged.
            System.Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch exa As Exception
                LogError.Write(exa, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try

            Return Nothing
        End Try
    End Function


#End Region

#Region "Methods"

    ''' <summary>
    ''' Every call also syncs against the host and saves the file, so reading the view settings
    ''' always rewrites CustomViews.xml.
    ''' </summary>
    Public Function GetSubEntitiesDataSet(ByVal HostFramework As ActFramework) As DataSet

        Dim FileNameAndPath As String = AppCustomViewsFolder & "CustomViews.xml"

        Try
            Dim ds As New DataSet
            If Not File.Exists(FileNameAndPath) Then
                ds = CreateSubEntitiesDataset(FileNameAndPath)
                SyncSubEntitiesDataSet(HostFramework, ds)
            Else

                ' XmlReadMode.Auto uses the inline schema that SaveSubEntitiesDataSet and
                ' CreateSubEntitiesDataset write, which keeps Guid, byte-array and Boolean column
                ' types.
                ds.ReadXml(FileNameAndPath, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, ds)

            End If
            ' Older files lack the calendar columns. All five are assumed missing together; the sync
            ' adds them before it saves, and this covers a dataset the sync left without them.
            AddCalendarColumns(ds)

            Return ds

        Catch ex As Exception
            ' Any exception, including AddCalendarColumns finding no CustomViews table, returns an
            ' empty table and also overwrites the file on disk, discarding its saved rows.
            Return CreateSubEntitiesDataset(FileNameAndPath)

        End Try

    End Function

    ''' <summary>
    ''' WriteSchema keeps the column types on reload; write errors are logged, not rethrown.
    ''' </summary>
    Public Sub SaveSubEntitiesDataSet(ByVal dataset As DataSet)
        Dim FileNameAndPath As String = AppCustomViewsFolder & "CustomViews.xml"
        Try
            dataset.WriteXml(FileNameAndPath, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveSubEntitiesDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty CustomViews table with 16 columns and no primary key, then writes it to the
    ''' given path. If the write fails, the dataset is still returned.
    ''' </summary>
    Public Function CreateSubEntitiesDataset(ByVal FileNameandPath As String) As DataSet

        Dim ds As New DataSet
        Dim dt As New DataTable("CustomViews")
        Try

            dt.Columns.Add("ID", Type.GetType("System.Guid"))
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


            ' These five names and types must match AddCalendarColumns, which adds them to files
            ' created before these columns existed.
            dt.Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            dt.Columns.Add("CalendarDataEntryForm", Type.GetType("System.String"))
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

    ''' <summary>
    ''' Works in two passes over the host's sub-entities. The first refreshes matching rows and adds
    ''' rows for new entities, and the second removes rows whose entity is gone. The table is then
    ''' saved. Names are compared case-insensitively through ToUpper.
    ''' </summary>
    Public Sub SyncSubEntitiesDataSet(ByVal HostFramework As ActFramework, ByVal ds As DataSet)
        Try
            If ds Is Nothing Then
                Return
            End If
            ' Rebuilding also overwrites CustomViews.xml with an empty table before the sync adds
            ' rows again.
            If ds.Tables("CustomViews") Is Nothing Then

                Windows.Forms.MessageBox.Show("A preference file is corrupted and will be recreated : " & AppCustomViewsFolder & "CustomViews.xml", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Dim xml As String = AppCustomViewsFolder & "CustomViews.xml"
                ' The rebuilt table is added to the caller's dataset, as ds is passed ByVal.
                ds.Tables.Add(CreateSubEntitiesDataset(xml).Tables("CustomViews").Copy())
            End If
            ' The calendar columns must exist before new rows assign them below.
            AddCalendarColumns(ds)


            Dim bFound As Boolean = False
            For Each customEntity As CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()
                Dim dr As DataRow
                bFound = False
                For Each dr In ds.Tables("CustomViews").Rows
                    ' A null Name becomes "" and matches no entity, so such a row is removed in
                    ' the second pass.
                    If dr("Name").ToString.ToUpper = customEntity.Name.ToString.ToUpper Then
                        bFound = True
                        dr("DisplayName") = customEntity.DisplayName
                        dr("Description") = customEntity.Description
                        ' Committing per row leaves refreshed rows unchanged in state, matching
                        ' the AcceptChanges on the whole table before saving.
                        dr.AcceptChanges()
                        Exit For
                    End If
                Next
                If Not bFound Then
                    Dim ndr As DataRow = ds.Tables("CustomViews").NewRow
                    ndr("ID") = Guid.NewGuid
                    ' Each new row gets its own byte copies of the embedded toolkit icon and
                    ' bitmap.
                    ndr("icon") = Gallanex.Common.Utilities.Images.ConvertIconToBytes(Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.ico"))
                    ndr("bitmap") = Gallanex.Common.Utilities.Images.ConvertImageToBytes(Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp"), Imaging.ImageFormat.Bmp)
                    ndr("DisplayName") = customEntity.DisplayName
                    ndr("Name") = customEntity.Name
                    ndr("Description") = customEntity.Description
                    ndr("EntityType") = customEntity.EntityType.ToString
                    ' New entities default to being shown as a tab and a view, not as a menu entry
                    ' or widget.
                    ndr("Tab") = True
                    ndr("Menu") = False
                    ndr("View") = True
                    ndr("Widget") = False

                    ndr("CalendarSwitch") = False
                    ndr("CalendarDataEntryForm") = String.Empty
                    ndr("CalendarStartDate") = String.Empty
                    ndr("CalendarEndDate") = String.Empty
                    ndr("CalendarDescription") = String.Empty

                    ds.Tables("CustomViews").Rows.Add(ndr)
                End If
            Next

            ' Returns without saving if the dataset ends up with no tables.
            If ds.Tables.Count = 0 Then
                Return
            End If

            ' Stale rows are collected first and removed afterwards, because removing inside an
            ' index loop skips rows. With stale rows A and B at indices 0 and 1, removing A moves
            ' B to index 0 while ctr moves on to 1.
            Dim DeleteList As New ArrayList
            Dim ctr As Integer
            For ctr = 0 To ds.Tables("CustomViews").Rows.Count - 1 Step +1
                bFound = False
                Dim dr As DataRow
                dr = ds.Tables("CustomViews").Rows(ctr)
                ' The host's sub-entity list is fetched again for each row, so this pass costs
                ' rows times entities comparisons.
                For Each customEntity As CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()
                    If dr("Name").ToString.ToUpper = customEntity.Name.ToString.ToUpper Then
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    DeleteList.Add(ds.Tables("CustomViews").Rows(ctr))
                End If
            Next
            For ctr = 0 To DeleteList.Count - 1 Step +1
                ' Rows.Remove takes the row out of the collection at once rather than marking it
                ' Deleted, so nothing from this step is left pending.
                ds.Tables("CustomViews").Rows.Remove(DeleteList(ctr))
            Next

            ds.Tables("CustomViews").AcceptChanges()
            SaveSubEntitiesDataSet(ds)

        Catch ex As Exception
            LogError.Write(ex, "SyncSubEntitiesDataSet")
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Adds the calendar columns to the CustomViews table where its CalendarSwitch column is missing;
    ''' they are added as a set.
    ''' </summary>
    Private Sub AddCalendarColumns(ByVal ds As DataSet)
        ' Throws if the dataset has no CustomViews table. Columns added to existing rows leave
        ' them DBNull until each row is assigned.
        If ds.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
            ds.Tables("CustomViews").Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            ds.Tables("CustomViews").Columns.Add("CalendarDataEntryForm", Type.GetType("System.String"))
            ds.Tables("CustomViews").Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            ds.Tables("CustomViews").Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            ds.Tables("CustomViews").Columns.Add("CalendarDescription", Type.GetType("System.String"))
        End If
    End Sub

#End Region

End Class
