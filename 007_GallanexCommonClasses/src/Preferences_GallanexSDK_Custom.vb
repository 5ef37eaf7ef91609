' Keeps the add-in's settings as XML files under a data folder given to the constructor, and hands
' them out as DataSets. The constructor derives every file and folder path from that folder,
' creates missing folders, writes a default preference file when none exists, and loads it into
' oDataSetConfig, which GetValue and SetValue then share as a name-keyed table. Math-function
' definitions and custom-view rows live in their own files. Each is loaded on demand, created
' empty with a schema when absent or unreadable, and written back by a matching save routine.
' Loading the custom views also reconciles their rows with the host framework's custom
' sub-entities and saves the result.
Imports Gallanex.Common.Utilities

Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared

Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Web
Imports System.Xml
Imports System.Data
Imports System.IO
Imports System.Drawing
Imports Microsoft
Imports Microsoft.Win32

Imports bcParser
Imports Gallanex.Common.DocEngine

''' <summary>
''' Build one instance per data folder; GetValue and SetValue depend on the constructor having
''' loaded oDataSetConfig, and if loading failed the set has no tables and GetValue returns Nothing.
''' </summary>
Public Class Preferences_GallanexSDK_Custom

    Dim AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Table name that GetValue and SetValue look up in oDataSetConfig, and the name
    ''' CreateConfigXMlFile gives the table it writes.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"
    Const PowerNotesTableName As String = "PowerNotes"

    Private _AppDataFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String
    Private _AppMathFunctionsFolder As String
    Private _AppCustomViewsFolder As String

    Friend _xmlFileNameBaseLayoutLookupManager As String
    Friend _xmlFileNameBaseLayoutLookupManagerFactory As String
    Friend _xmlFileNameBaseLayoutNavBar As String
    Friend _xmlFileNameBaseLayoutNavBarFactory As String
    Friend _xmlFileNameBaseLayoutViewSchema As String

    ''' <summary>
    ''' In-memory preference set filled by the constructor; SetValue edits it and then writes the
    ''' whole set back to AppConfigFilename.
    ''' </summary>
    Dim oDataSetConfig As New DataSet
    Dim oDataSetACTForms As New DataSet

    ''' <summary>
    ''' Stored as the text TRUE or FALSE, so any other stored text, or a missing row read as an
    ''' empty string, gives False; setting it rewrites the config file through SetValue.
    ''' </summary>
    Property SharedPreferences() As Boolean
        Get
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            SetValue("SharedPreferences", IIf(Value = True, "TRUE", "FALSE"))
        End Set
    End Property

    ''' <summary>
    ''' Setting this creates the directory when it is reported missing, so assignment touches the
    ''' file system and can throw on an invalid or inaccessible path.
    ''' </summary>
    Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal Value As String)
            _AppDataFolder = Value
            If Not Computer.FolderExists(_AppDataFolder) Then
                System.IO.Directory.CreateDirectory(_AppDataFolder)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by the constructor before the four layout paths, which are built from its value; it also
    ''' holds CustomViews.xml.
    ''' </summary>
    Property AppCustomViewsFolder() As String
        Get
            Return _AppCustomViewsFolder
        End Get
        Set(ByVal Value As String)
            _AppCustomViewsFolder = Value
            If Not Computer.FolderExists(_AppCustomViewsFolder) Then
                System.IO.Directory.CreateDirectory(_AppCustomViewsFolder)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Locates MathFunctions.xml for the parameterless load overload and for
    ''' SaveMathFunctionsDataSet.
    ''' </summary>
    Property AppMathFunctionsFolder() As String
        Get
            Return _AppMathFunctionsFolder
        End Get
        Set(ByVal Value As String)
            _AppMathFunctionsFolder = Value
            If Not Computer.FolderExists(_AppMathFunctionsFolder) Then
                System.IO.Directory.CreateDirectory(_AppMathFunctionsFolder)
            End If
        End Set
    End Property

    ''' <summary>
    ''' As the default property, an instance indexed with an application, written prefs(app),
    ''' returns this path; it is read from the workgroup path of the framework's supplemental file
    ''' manager on every call and no field here stores it.
    ''' </summary>
    Default ReadOnly Property AppDataFolderNetwork(ByVal ACTAPP As ActApplication) As String
        Get
            Return ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
        End Get
    End Property

    ''' <summary>
    ''' Unlike the folder properties above, these two setters create nothing on disk, and the
    ''' constructor assigns neither.
    ''' </summary>
    Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFolder = Value
        End Set
    End Property

    Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFilesFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' Path read by the constructor and rewritten in full by every SetValue call.
    ''' </summary>
    Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal Value As String)
            _AppConfigFilename = Value
        End Set
    End Property

    Property xmlFileNameBaseLayoutLookupManagerFactory() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManagerFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutLookupManagerFactory = Value
        End Set
    End Property

    Property xmlFileNameBaseLayoutLookupManager() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManager
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutLookupManager = Value
        End Set
    End Property

    Property xmlFileNameBaseLayoutNavBarFactory() As String
        Get
            Return _xmlFileNameBaseLayoutNavBarFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutNavBarFactory = Value
        End Set
    End Property

    Property xmlFileNameBaseLayoutNavBar() As String
        Get
            Return _xmlFileNameBaseLayoutNavBar
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutNavBar = Value
        End Set
    End Property

    Property xmlFileNameBaseLayoutViewSchema() As String
        Get
            Return _xmlFileNameBaseLayoutViewSchema
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutViewSchema = Value
        End Set
    End Property

    ''' <summary>
    ''' sAppDataFolder must end with a backslash, because each path is built by plain concatenation:
    ''' given C:\Data\ the config file is C:\Data\SDK.ConfigV4.xml and the nav bar layout is
    ''' C:\Data\CustomViews\NavBarLayout.xml, while C:\Data would give C:\DataSDK.ConfigV4.xml.
    ''' </summary>
    Sub New(ByVal sAppDataFolder As String)
        Try
            ' Assigned through the property so that the folder exists before any file inside it is
            ' written.
            AppDataFolder = sAppDataFolder

            'specific files
            AppConfigFilename = AppDataFolder & "SDK.ConfigV4.xml"
            ' The view schema file sits directly in the data folder, not under CustomViews.
            xmlFileNameBaseLayoutViewSchema = AppDataFolder & "ViewSchema.xml"

            'specific folders
            AppMathFunctionsFolder = sAppDataFolder & "MathFunctions\"
            ' Must come before the layout paths below, which are built from this value; setting it
            ' also creates the folder.
            AppCustomViewsFolder = sAppDataFolder & "CustomViews\"

            'custom views
            xmlFileNameBaseLayoutNavBar = AppCustomViewsFolder & "NavBarLayout.xml"
            xmlFileNameBaseLayoutNavBarFactory = AppCustomViewsFolder & "NavBarLayoutFactory.xml"
            xmlFileNameBaseLayoutLookupManager = AppCustomViewsFolder & "LookupManagerLayout.xml"
            xmlFileNameBaseLayoutLookupManagerFactory = AppCustomViewsFolder & "LookupManagerNavBarLayoutFactory.xml"

            ' On first run this writes the default preferences, so the read below has a file to
            ' load.
            If Not System.IO.File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If

            Try
                oDataSetConfig.ReadXml(AppConfigFilename)
                ' The key on PreferenceName is what lets GetValue and SetValue use Rows.Find; it
                ' is set after every read because a file rewritten by SetValue carries no schema,
                ' and an inferred table has no key.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' An unreadable file is replaced by the defaults, losing any preferences it held;
                ' Reset clears tables and schema left by the failed read before the second read.
                System.IO.File.Delete(AppConfigFilename)
                CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(AppConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

        Catch ex As Exception
            ' Failures are logged and swallowed, so the caller still gets an object even when its
            ' config set holds no tables.
            Call LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a fresh preference file holding the default name/value pairs and overwrites
    ''' AppConfigFilename if it exists; oDataSetConfig is left untouched, so the caller must read
    ''' the file afterwards, as the constructor does.
    ''' </summary>
    Sub CreateConfigXMlFile()

        Dim oColumn As DataColumn
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable(ConfigTableName)
        Dim dr As DataRow

        ' The id column only numbers rows; every lookup goes by PreferenceName.
        oColumn = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        oColumn.AutoIncrement = True
        oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        ' With PreferenceName as the key, adding a second row with an existing name below would
        ' throw a ConstraintException and stop the file from being written.
        oDataTable.PrimaryKey = New DataColumn() {oDataTable.Columns("PreferenceName")}

        'add default config preferences
        dr = oDataTable.NewRow()
        dr("PreferenceName") = "MasterSwitch"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "VirtualMode.CutOverCount"
        dr("PreferenceValue") = "1000"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "VirtualMode.Switch"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "NavBarSwitch"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "NavBarStyle"
        dr("PreferenceValue") = "ACT"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "LookupManagerSwitch"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "CustomFormsSwitch"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "GallanexTabControlSwitch"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "CustomFormsToByPass"
        ' List-style preferences are kept as one semicolon-separated string with a trailing
        ' semicolon.
        dr("PreferenceValue") = "Gallanex.UI.Toolkit.frmAbout;Gallanex.UI.Toolkit.frmWelcome;Janus.Windows.UI.Dock.Internal.JNSBZ;System.Windows.Forms.PropertyGridInternal;"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "ShowStartupWizard"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "RenameViewsSwitch"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "EmailButtonSwitch"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "PhoneButtonSwitch"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)


        dr = oDataTable.NewRow()
        dr("PreferenceName") = "DesignerToolbarSwitch"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "DefaultColorScheme"
        dr("PreferenceValue") = "Office - 2007"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "DefaultColorSchemeName"
        dr("PreferenceValue") = "Blue"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "TextMsgCarrier"
        dr("PreferenceValue") = ""
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "IdenticalPreferenceFolder"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "PanelBackNextSwitch"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "PanelIntelliFindSwitch"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "IntelliFindSwitch"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "ACTViewToolbarSwitch"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "ACTStatusToolbarSwitch"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "MathFunctionsSwitch"
        dr("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "ACT.Entity.Contact.Text"
        dr("PreferenceValue") = "Contact"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "ACT.Entity.Group.Text"
        dr("PreferenceValue") = "Group"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "ACT.Entity.Company.Text"
        dr("PreferenceValue") = "Company"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "ACT.Entity.Opportunity.Text"
        dr("PreferenceValue") = "Opportunity"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "ACT.Entity.Task.Text"
        dr("PreferenceValue") = "Task"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "AdminFormSync"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "UserFormSync"
        dr("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "TeamFormSync"
        dr("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "RoleFormSync"
        dr("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "UserFormEdit"
        dr("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "TeamFormEdit"
        dr("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "RoleFormEdit"
        dr("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "FormulaResultsNonActiveBackground"
        ' Colors are stored as their ARGB integer turned into text; Color.White, for instance, has
        ' ARGB 0xFFFFFFFF and is stored as -1.
        dr("PreferenceValue") = Color.WhiteSmoke.ToArgb
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "FormulaFieldNonActiveBackground"
        dr("PreferenceValue") = Color.WhiteSmoke.ToArgb
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "FormulaResultsActiveBackground"
        dr("PreferenceValue") = Color.LightGreen.ToArgb
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "FormulaFieldActiveBackground"
        dr("PreferenceValue") = Color.LightYellow.ToArgb
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "AutoRunTimer"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "RoundTimer"
        dr("PreferenceValue") = "1"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "Thres1Time"
        dr("PreferenceValue") = "0"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "Thres1Color"
        dr("PreferenceValue") = Color.White.ToArgb
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "Thres2Time"
        dr("PreferenceValue") = "0"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "Thres2Color"
        dr("PreferenceValue") = Color.LightYellow.ToArgb
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "Thres3Time"
        dr("PreferenceValue") = "0"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "Thres3Color"
        dr("PreferenceValue") = Color.Tomato.ToArgb
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "PullContactFields"
        dr("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(dr)

        dr = oDataTable.NewRow()
        dr("PreferenceName") = "DisplayContactFields"
        dr("PreferenceValue") = "Prefix"
        oDataTable.Rows.Add(dr)

        oDataSet.Tables.Add(oDataTable)
        ' WriteSchema embeds the column types and table name in the file, so the constructor's
        ' first read restores them.
        oDataSet.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)

        ' The table is detached before the throwaway set is disposed; nothing from this set is
        ' kept.
        oDataSet.Tables.Remove(oDataTable)
        oDataSet.Dispose()

    End Sub

    ''' <summary>
    ''' Looks up a preference by its name with surrounding spaces trimmed. A missing row and a
    ''' DBNull value both give an empty string, so callers cannot tell an absent preference from an
    ''' empty one; Nothing comes back only when the lookup throws, as when no table named
    ''' ConfigTableName was loaded.
    ''' </summary>
    Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim dr As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then Return String.Empty
            If dr.Item("PreferenceValue") Is System.DBNull.Value Then Return String.Empty
            Return dr.Item("PreferenceValue")
        Catch ex As Exception
            Call LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Updates the named preference, or adds it when absent, then rewrites the entire config file
    ''' from memory and returns Value when the first write succeeds. The in-memory change remains
    ''' even if writing the file fails.
    ''' </summary>
    Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String

        Try
            Dim dr As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then
                Dim drNew As DataRow
                drNew = oDataSetConfig.Tables(ConfigTableName).NewRow()
                drNew.Item("PreferenceName") = AttributeName.Trim
                drNew.Item("PreferenceValue") = Value
                ' The new row comes from the table named ConfigTableName but is added through
                ' Tables(0); these are one table while the config file holds a single table, as
                ' the default file does.
                oDataSetConfig.Tables(0).Rows.Add(drNew)
            Else
                dr.Item("PreferenceValue") = Value
            End If
            ' Polls every 100 ms while the file is reported in use; i leaves the loop at 51, so
            ' after about 5.1 seconds the write goes ahead regardless.
            Dim i As Integer = 0
            While Computer.FileInUse(AppConfigFilename)
                Threading.Thread.Sleep(100)
                i = i + 1
                If i > 50 Then
                    Exit While
                End If
            End While
            ' Written without schema, so the next read infers every column as text with no key,
            ' which is why the constructor sets the key again.
            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception

            ' handle record locked, in this case try again after five seconds
            System.Threading.Thread.Sleep(5000)

            ' try again
            Try
                ' Any exception above lands here after a five second pause, a failed Find
                ' included. The row change is already in memory, so this rewrites the whole set
                ' once more. Even when it succeeds the function returns Nothing; only a first-try
                ' write returns Value. With no config table loaded nothing is written.
                If oDataSetConfig.Tables.Contains(ConfigTableName) Then
                    oDataSetConfig.WriteXml(AppConfigFilename)
                Else
                    Call LogError.Write(ex, "PreferencesDataSet:SetValue")
                End If
            Catch ex2 As Exception
                Call LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try

            Return Nothing
        End Try
    End Function

#Region "MathFunctions"

    ''' <summary>
    ''' Uses the fixed file MathFunctions.xml in AppMathFunctionsFolder, the same path
    ''' SaveMathFunctionsDataSet writes to.
    ''' </summary>
    Public Function GetMathFunctionsDataSet() As DataSet
        Return GetMathFunctionsDataSet(AppMathFunctionsFolder & "MathFunctions.xml")
    End Function

    ''' <summary>
    ''' Returns the math-function definitions in SourceFile. A missing file gets an empty table
    ''' created and written with schema; an existing file is read, and when it lacks the OrderID or
    ''' Dynamic column that column is added in memory with DBNull in every existing row.
    ''' </summary>
    Public Function GetMathFunctionsDataSet(ByVal SourceFile As String) As DataSet

        Try

            If Not File.Exists(SourceFile) Then
                Dim MathFunctionsDataSet As DataSet = CreateMathFunctionsDataset(SourceFile)
                Return MathFunctionsDataSet
            End If

            Dim ds As New DataSet
            ' XmlReadMode.Auto uses an inline schema when the file has one and infers the columns
            ' otherwise.
            ds.ReadXml(SourceFile, XmlReadMode.Auto)

            If ds.Tables(0).Columns("OrderID") Is Nothing Then
                ds.Tables(0).Columns.Add("OrderID", GetType(Integer))
            End If

            If ds.Tables(0).Columns("Dynamic") Is Nothing Then
                ds.Tables(0).Columns.Add("Dynamic", Type.GetType("System.Boolean"))
            End If

            Return ds

        Catch ex As Exception
            ' Any read failure, including a file with no tables, replaces SourceFile on disk with
            ' an empty definition set, so its rows are gone.
            Return CreateMathFunctionsDataset(SourceFile)
        End Try

    End Function

    ''' <summary>
    ''' Always writes the fixed path, even for a set loaded through the SourceFile overload; write
    ''' errors are logged and not passed to the caller.
    ''' </summary>
    Sub SaveMathFunctionsDataSet(ByVal dataset As DataSet)
        Dim SourceFile As String = AppMathFunctionsFolder & "MathFunctions.xml"
        Try
            dataset.WriteXml(SourceFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveMathFunctionsDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty MathFunctions table with typed columns and writes it with schema; if the
    ''' write fails the empty set is still returned, so callers get a usable table either way.
    ''' </summary>
    Function CreateMathFunctionsDataset(ByVal FileNameandPath As String) As DataSet

        Dim ds As New DataSet
        Dim table As New DataTable("MathFunctions")

        Try

            table.Columns.Add("Active", Type.GetType("System.Boolean"))
            table.Columns.Add("Dynamic", Type.GetType("System.Boolean"))
            table.Columns.Add("Name", Type.GetType("System.String"))
            table.Columns.Add("Guid", Type.GetType("System.Guid"))
            table.Columns.Add("ResultField", Type.GetType("System.String"))
            table.Columns.Add("Formula", Type.GetType("System.String"))
            table.Columns.Add("OverRideField", Type.GetType("System.String"))
            table.Columns.Add("OrderID", Type.GetType("System.Int32"))
            ds.Tables.Add(table)

            ds.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return ds

        Catch ex As Exception
            Return ds
        End Try

    End Function

#End Region

#Region "ACTSDK Sub Entities"

    ''' <summary>
    ''' Loads CustomViews.xml or creates it empty, then reconciles it with the framework's custom
    ''' sub-entities, which also saves it. The calendar columns are added after that save, so for a
    ''' file lacking them they exist in memory only until SaveSubEntitiesDataSet runs.
    ''' </summary>
    Public Function GetSubEntitiesDataSet(ByVal HostFramework As ActFramework) As DataSet
        Dim SourceFile As String = AppCustomViewsFolder & "CustomViews.xml"
        Try
            Dim ds As New DataSet
            If Not File.Exists(SourceFile) Then
                ds = CreateSubEntitiesDataset(SourceFile)
                SyncSubEntitiesDataSet(HostFramework, ds)
            Else
                ds.ReadXml(SourceFile, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, ds)
            End If

            ' Only CalendarSwitch is checked; its absence stands for all four calendar columns.
            If ds.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
                ' Add new columns to the existing dataset
                ds.Tables("CustomViews").Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
                ds.Tables("CustomViews").Columns.Add("CalendarStartDate", Type.GetType("System.String"))
                ds.Tables("CustomViews").Columns.Add("CalendarEndDate", Type.GetType("System.String"))
                ds.Tables("CustomViews").Columns.Add("CalendarDescription", Type.GetType("System.String"))
            End If
            Return ds
        Catch ex As Exception
            'Start with new dataset
            Return CreateSubEntitiesDataset(SourceFile)
        End Try
    End Function

    ''' <summary>
    ''' Writes with schema so the byte-array and Boolean columns come back typed on the next read;
    ''' errors are only logged.
    ''' </summary>
    Sub SaveSubEntitiesDataSet(ByVal dataset As DataSet)
        Dim SourceFile As String = AppCustomViewsFolder & "CustomViews.xml"
        Try
            dataset.WriteXml(SourceFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveSubEntitiesDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Defines the CustomViews table and writes it empty with schema, overwriting FileNameandPath;
    ''' the set is returned even when the write fails. The icon and bitmap columns hold image bytes,
    ''' which the DataSet writes to XML as base64.
    ''' </summary>
    Function CreateSubEntitiesDataset(ByVal FileNameandPath As String) As DataSet

        Dim ds As New DataSet
        Dim table As New DataTable("CustomViews")
        Try

            table.Columns.Add("ID", Type.GetType("System.Guid"))
            table.Columns.Add("icon", Type.GetType("System.Byte[]"))
            table.Columns.Add("bitmap", Type.GetType("System.Byte[]"))
            table.Columns.Add("DisplayName", Type.GetType("System.String"))
            table.Columns.Add("Name", Type.GetType("System.String"))
            table.Columns.Add("Description", Type.GetType("System.String"))
            ' IN 345457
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
            ds.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return ds
        Catch ex As Exception
            Return ds
        End Try

    End Function

    ''' <summary>
    ''' Brings the CustomViews table in line with the host's custom sub-entities. A row matched by
    ''' name keeps the user's options and takes fresh display text, an entity with no row gains a
    ''' default one, and a row whose entity is gone is removed. The result is saved to
    ''' CustomViews.xml, and every error is logged and swallowed.
    ''' </summary>
    Sub SyncSubEntitiesDataSet(ByVal HostFramework As ActFramework, ByVal ds As DataSet)

        Try
            If ds Is Nothing Then Exit Sub

            If ds.Tables("CustomViews") Is Nothing Then
                ' After the message the missing table is replaced by an empty copy of the standard
                ' definition, so the first pass below adds a row for each entity;
                ' CreateSubEntitiesDataset also writes an empty file to disk before the sync saves
                ' the rebuilt table.
                MessageBox.Show("A preference file is corrupted and will be recreated : " + Me.AppCustomViewsFolder & "CustomViews.xml", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Dim SourceFile As String = AppCustomViewsFolder & "CustomViews.xml"
                ' The empty table is added to the caller's set, as a new set bound to the ByVal
                ' parameter would not reach the caller.
                ds.Tables.Add(CreateSubEntitiesDataset(SourceFile).Tables("CustomViews").Clone())
            End If

            Dim ThisEnity As CustomEntityDescriptor
            Dim row As DataRow

            Dim bFound As Boolean = False

            'Are all the ACT entities in the custom views datasource?
            For Each ThisEnity In HostFramework.CustomEntities.GetCustomSubEntities
                ' bFound is reset for each entity and is set only by a name match in the inner
                ' loop.
                bFound = False
                For Each row In ds.Tables("CustomViews").Rows

                    ' Both names go through ToUpper, so Sales and SALES count as the same entity.
                    If row("Name").ToString.ToUpper = ThisEnity.Name.ToString.ToUpper Then
                        ' on match only update the names but keep all other options set by user
                        bFound = True
                        row("DisplayName") = ThisEnity.DisplayName
                        row("Description") = ThisEnity.Description
                        ' Marks only this row unchanged; the table as a whole is accepted after
                        ' the removals below.
                        row.AcceptChanges()
                        Exit For
                    End If

                Next

                ' on no match add new typical row
                ' ok if systen is being refreshed with new table
                If Not bFound Then

                    ' A new row shows as a tab and a view but not as a menu item or widget, and
                    ' its calendar columns stay DBNull.
                    Dim dr As DataRow = ds.Tables("CustomViews").NewRow()

                    dr("ID") = Guid.NewGuid
                    ' Both images are embedded resources converted to bytes to fit the byte-array
                    ' columns.
                    dr("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.ico"))
                    dr("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)
                    dr("DisplayName") = ThisEnity.DisplayName
                    dr("Name") = ThisEnity.Name
                    dr("Description") = ThisEnity.Description
                    ' IN 345457
                    dr("EntityType") = ThisEnity.EntityType.ToString
                    dr("Tab") = True
                    dr("Menu") = False
                    dr("View") = True
                    dr("Widget") = False

                    ds.Tables("CustomViews").Rows.Add(dr)

                End If

            Next

            ' Are all the custom entities in the Custom View datasource still active?
            ' ok if table is being refreshed
            If ds.Tables.Count <> 0 Then
                Dim DeleteList As New ArrayList
                Dim i As Integer
                ' The second pass walks rows by index and only collects rows to drop, because
                ' removing inside the loop would shift later rows and skip one; with rows A, B, C
                ' and entities A and C, B goes into DeleteList and is removed after the loop.
                For i = 0 To ds.Tables("CustomViews").Rows.Count - 1

                    bFound = False

                    row = ds.Tables("CustomViews").Rows(i)

                    ' The entity list is requested again for each row, so this pass makes rows
                    ' times entities comparisons.
                    For Each ThisEnity In HostFramework.CustomEntities.GetCustomSubEntities

                        If row("Name").ToString.ToUpper = ThisEnity.Name.ToString.ToUpper Then
                            bFound = True
                            Exit For
                        End If

                    Next

                    If bFound = False Then

                        DeleteList.Add(ds.Tables("CustomViews").Rows(i))

                    End If

                Next

                For i = 0 To DeleteList.Count - 1
                    ds.Tables("CustomViews").Rows.Remove(CType(DeleteList.Item(i), DataRow))
                Next

                ' Accepting after the removals leaves the table with no pending edits before it is
                ' written.
                ds.Tables("CustomViews").AcceptChanges()
                ' Saving on every sync means each GetSubEntitiesDataSet call rewrites the file.
                SaveSubEntitiesDataSet(ds)

            End If

        Catch ex As Exception
            LogError.Write(ex, "SyncSubEntitiesDataSet")
        End Try

    End Sub

#End Region

End Class
