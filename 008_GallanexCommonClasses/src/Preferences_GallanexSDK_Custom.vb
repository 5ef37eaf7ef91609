' Keeps user preferences as name/value rows in an XML-backed DataSet, and also manages two side
' XML stores: a math functions table and a custom views table that is kept in step with the host
' framework's custom sub-entities. The constructor derives every file path from the application
' data folder, creates the folders it needs, and seeds a default config file when none exists or
' the existing one cannot be loaded. GetValue and SetValue work against the in-memory config
' table, and each SetValue rewrites the whole file. The math functions and custom views datasets
' are loaded on demand and given any columns that older files lack. When their files are missing
' or cannot be read, they are recreated empty.
#Region "Namespaces Imported"

Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Resources
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Base
Imports Act.Framework.Serialization
Imports Act.Framework.CustomEntities
Imports Act.Framework.Interfaces
Imports Act.UI
Imports Act.UI.Core
Imports Act.UI.Forms
Imports Act.UI.Impact
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.Framework.My.Resources
Imports Janus.Windows.GridEX
Imports System

Imports System.IO.File

Imports System.ComponentModel


#End Region

#Region "User Preferences"

''' <summary>
''' Each instance reads the config file once, in its constructor, and then serves GetValue from
''' memory. A change written to disk by another instance is only seen after a new instance is
''' constructed.
''' </summary>
Public Class Preferences_GallanexSDK_Custom

    ''' <summary>
    ''' CreateConfigXMlFile writes a table with this name, and GetValue and SetValue look it up by
    ''' this name. The constructor and SetValue use Tables(0) instead, so both assume this table is
    ''' the first one in the file.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private Const PowerNotesTableName As String = "PowerNotes"

    ''' <summary>
    ''' The constructor fills these path fields, except the two database folders. Only the
    ''' AppDataFolder, AppMathFunctionsFolder and AppCustomViewsFolder setters create directories on
    ''' disk.
    ''' </summary>
    Dim _AppDataFolder, _AppACTDataBaseFolder, _AppACTDataBaseFilesFolder, _AppLayoutFolder, _AppLookupFolder, _AppConfigFilename As String
    Dim AssemblyInfo As New AssemblyInfo
    Dim _AppMathFunctionsFolder As String
    Dim _AppCustomViewsFolder As String

    ''' <summary>
    ''' These hold full paths to layout XML files. The constructor places ViewSchema directly under
    ''' the data folder and the four NavBar and LookupManager files under the CustomViews subfolder.
    ''' </summary>
    Friend _xmlFileNameBaseLayoutLookupManager As String
    Friend _xmlFileNameBaseLayoutLookupManagerFactory As String
    Friend _xmlFileNameBaseLayoutNavBar As String
    Friend _xmlFileNameBaseLayoutNavBarFactory As String
    Friend _xmlFileNameBaseLayoutViewSchema As String

    ''' <summary>
    ''' oDataSetConfig is the single in-memory copy of the preferences. GetValue reads from it and
    ''' SetValue writes through it.
    ''' </summary>
    Private oDataSetConfig As New DataSet()
    Private oDataSetACTForms As New DataSet()

    Public Property SharedPreferences() As Boolean
        Get
            ' Only the exact text "TRUE" yields True. A missing key (empty string), a Nothing
            ' result from a failed lookup, or any other text such as "FALSE" all yield False.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            ' The value goes through SetValue, so every assignment to this property also rewrites
            ' the config file on disk.
            SetValue("SharedPreferences", IIf(Value = True, "TRUE", "FALSE"))
        End Set
    End Property

    Public Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal Value As String)
            _AppDataFolder = Value
            ' Directory.CreateDirectory also creates any missing parent folders. An invalid path
            ' throws here, and the constructor's outer Catch then logs the error.
            If Not FolderExists(_AppDataFolder) Then Directory.CreateDirectory(_AppDataFolder)
        End Set
    End Property

    Public Property AppCustomViewsFolder() As String
        Get
            Return _AppCustomViewsFolder
        End Get
        Set(ByVal Value As String)
            _AppCustomViewsFolder = Value
            If Not FolderExists(_AppCustomViewsFolder) Then Directory.CreateDirectory(_AppCustomViewsFolder)
        End Set
    End Property

    Public Property AppMathFunctionsFolder() As String
        Get
            Return _AppMathFunctionsFolder
        End Get
        Set(ByVal Value As String)
            _AppMathFunctionsFolder = Value
            If Not FolderExists(_AppMathFunctionsFolder) Then Directory.CreateDirectory(_AppMathFunctionsFolder)
        End Set
    End Property

    ''' <summary>
    ''' The path is read from the passed application on every call and is not cached. ACTAPP must
    ''' not be Nothing.
    ''' </summary>
    Public ReadOnly Property AppDataFolderNetwork(ByVal ACTAPP As ActApplication) As String
        Get
            Return ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
        End Get
    End Property

    ''' <summary>
    ''' The constructor never sets this folder or AppACTDataBaseFilesFolder, so both stay Nothing
    ''' until a caller assigns them.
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

    ''' <summary>
    ''' Paths are built by plain concatenation, so sAppDataFolder must end with a separator. With
    ''' "C:\Data\" the config file is "C:\Data\SDK.ConfigV5.xml", but "C:\Data" would give
    ''' "C:\DataSDK.ConfigV5.xml". Any failure is logged and swallowed, which can leave the config
    ''' DataSet empty. Later GetValue calls then return Nothing.
    ''' </summary>
    Public Sub New(ByVal sAppDataFolder As String)
        Try
            AppDataFolder = sAppDataFolder
            AppConfigFilename = AppDataFolder & "SDK.ConfigV5.xml"
            xmlFileNameBaseLayoutViewSchema = AppDataFolder & "ViewSchema.xml"

            ' This uses the raw parameter, which holds the same value AppDataFolder was just
            ' given.
            AppMathFunctionsFolder = sAppDataFolder & "MathFunctions\"
            AppCustomViewsFolder = sAppDataFolder & "CustomViews\"
            ' This depends on AppCustomViewsFolder having been set on the line above, because it
            ' reads that property.
            xmlFileNameBaseLayoutNavBar = AppCustomViewsFolder & "NavBarLayout.xml"
            xmlFileNameBaseLayoutNavBarFactory = AppCustomViewsFolder & "NavBarLayoutFactory.xml"
            xmlFileNameBaseLayoutLookupManager = AppCustomViewsFolder & "LookupManagerLayout.xml"
            xmlFileNameBaseLayoutLookupManagerFactory = AppCustomViewsFolder & "LookupManagerNavBarLayoutFactory.xml"

            ' On first run the defaults are written to disk before anything is read, so the load
            ' below always has a file to read.
            If Not File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If

            ' If the file cannot be parsed or its key cannot be applied, it is deleted and rebuilt
            ' from the defaults. Every stored preference is lost in that case.
            Try
                oDataSetConfig.ReadXml(AppConfigFilename)
                ' The primary key is reapplied because SetValue writes the file without a schema.
                ' On later loads ReadXml infers plain string columns with no key, and Rows.Find
                ' needs one. Duplicate PreferenceName values make this assignment throw, which
                ' sends control to the rebuild path.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                File.Delete(AppConfigFilename)
                CreateConfigXMlFile()
                ' Reset discards any tables that were partly loaded by the failed read, so the
                ' default file loads into an empty DataSet.
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(AppConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

        Catch ex As Exception
            ' The error is only logged, and the instance is still returned to the caller.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the default preference table and overwrites AppConfigFilename with it. It does not
    ''' touch oDataSetConfig, so the caller must read the file afterwards, as the constructor does.
    ''' AppConfigFilename must already be set.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim oBaseDataSet As New DataSet()

        Dim oDataColumn As DataColumn
        Dim oDataTable As New DataTable(ConfigTableName)
        ' The id column numbers the rows from 0 in insertion order. Lookups never use it; the key
        ' is PreferenceName.
        oDataColumn = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        oDataColumn.AutoIncrement = True

        oDataColumn = oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDataColumn = oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        ' With the key on PreferenceName, a repeated default name would throw ConstraintException
        ' at Rows.Add, and no file would be written.
        oDataTable.PrimaryKey = New DataColumn() {oDataTable.Columns("PreferenceName")}

        Dim oDataRow As DataRow

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "MasterSwitch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "VirtualMode.CutOverCount"
        oDataRow("PreferenceValue") = "1000"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "VirtualMode.Switch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "NavBarSwitch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "NavBarStyle"
        oDataRow("PreferenceValue") = "ACT"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "LookupManagerSwitch"
        oDataRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "CustomFormsSwitch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "GallanexTabControlSwitch"
        oDataRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "CustomFormsToByPass"
        ' The whole list is stored as one string, with entries separated by semicolons and a
        ' trailing semicolon.
        oDataRow("PreferenceValue") = "Gallanex.UI.Toolkit.frmAbout;Gallanex.UI.Toolkit.frmWelcome;Janus.Windows.UI.Dock.Internal.JNSBZ;System.Windows.Forms.PropertyGridInternal;"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "ShowStartupWizard"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)


        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "RenameViewsSwitch"
        oDataRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "EmailButtonSwitch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "PhoneButtonSwitch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "DesignerToolbarSwitch"
        oDataRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "DefaultColorScheme"
        oDataRow("PreferenceValue") = "Office - 2007"
        oDataTable.Rows.Add(oDataRow)


        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "DefaultColorSchemeName"
        oDataRow("PreferenceValue") = "Blue"
        oDataTable.Rows.Add(oDataRow)


        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "TextMsgCarrier"
        ' An empty value and a missing key look the same to callers, because GetValue returns
        ' String.Empty for both.
        oDataRow("PreferenceValue") = ""
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "IdenticalPreferenceFolder"
        oDataRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "PanelBackNextSwitch"
        oDataRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "PanelIntelliFindSwitch"
        oDataRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "IntelliFindSwitch"
        oDataRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "ACTViewToolbarSwitch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "ACTStatusToolbarSwitch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "ACT.Entity.Contact.Text"
        oDataRow("PreferenceValue") = "Contact"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "ACT.Entity.Group.Text"
        oDataRow("PreferenceValue") = "Group"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "ACT.Entity.Company.Text"
        oDataRow("PreferenceValue") = "Company"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "ACT.Entity.Opportunity.Text"
        oDataRow("PreferenceValue") = "Opportunity"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "ACT.Entity.Task.Text"
        oDataRow("PreferenceValue") = "Task"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "AdminFormSync"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "UserFormSync"
        ' These defaults are empty strings rather than DBNull. GetValue returns String.Empty
        ' either way.
        oDataRow("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "TeamFormSync"
        oDataRow("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "RoleFormSync"
        oDataRow("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "UserFormEdit"
        oDataRow("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "TeamFormEdit"
        oDataRow("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "RoleFormEdit"
        oDataRow("PreferenceValue") = String.Empty
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "FormulaResultsNonActiveBackground"
        ' ToArgb returns an Integer, which the string column stores as decimal text. Opaque
        ' colours have alpha 255, so the text is negative; for example, Color.White.ToArgb is -1.
        ' To get the colour back, the text has to be parsed to Integer and passed to
        ' Color.FromArgb.
        oDataRow("PreferenceValue") = Color.WhiteSmoke.ToArgb
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "FormulaFieldNonActiveBackground"
        oDataRow("PreferenceValue") = Color.WhiteSmoke.ToArgb
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "FormulaResultsActiveBackground"
        oDataRow("PreferenceValue") = Color.LightGreen.ToArgb
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "FormulaFieldActiveBackground"
        oDataRow("PreferenceValue") = Color.LightYellow.ToArgb
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "AutoRunTimer"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "RoundTimer"
        ' Numbers are stored as text like every other value, so callers convert GetValue's string
        ' themselves.
        oDataRow("PreferenceValue") = "1"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Thres1Time"
        oDataRow("PreferenceValue") = "0"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Thres1Color"
        oDataRow("PreferenceValue") = Color.White.ToArgb
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Thres2Time"
        oDataRow("PreferenceValue") = "0"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Thres2Color"
        oDataRow("PreferenceValue") = Color.LightYellow.ToArgb
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Thres3Time"
        oDataRow("PreferenceValue") = "0"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Thres3Color"
        oDataRow("PreferenceValue") = Color.Tomato.ToArgb
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "PullContactFields"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "DisplayContactFields"
        oDataRow("PreferenceValue") = "Prefix"
        oDataTable.Rows.Add(oDataRow)

        ' The table goes into a throwaway DataSet only so it can be serialized. That DataSet is
        ' disposed once the file is written.
        oBaseDataSet.Tables.Add(oDataTable)

        ' WriteSchema embeds the column types and primary key, so the first load reads typed
        ' columns. SetValue's later writes drop the schema.
        oBaseDataSet.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)

        oBaseDataSet.Tables.Remove(oDataTable)

        oBaseDataSet.Dispose()
    End Sub

    ''' <summary>
    ''' Rows.Find matches the trimmed name against the primary key. DataSet comparisons are
    ''' case-insensitive by default, so " masterswitch " finds "MasterSwitch". The result is
    ''' String.Empty for a missing row or DBNull value, and Nothing when an exception occurs, for
    ''' example when the config table is absent or AttributeName is Nothing.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                Return String.Empty
            ElseIf oDataRow("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(oDataRow("PreferenceValue"), String)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Updates the existing row or inserts a new one, then rewrites the whole DataSet to disk. It
    ''' returns Value on success and Nothing on failure. The in-memory change stays even when the
    ''' write fails.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                oDataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oDataRow("PreferenceName") = AttributeName.Trim
                oDataRow("PreferenceValue") = CType(Value, String)
                oDataSetConfig.Tables(0).Rows.Add(oDataRow)
            Else
                oDataRow("PreferenceValue") = Value
            End If

            ' Polls until the file is free. n passes 50 after 51 sleeps of 100 ms, so it gives up
            ' after about 5.1 seconds and then attempts the write anyway.
            Dim n As Integer = 0
            While FileInUse(AppConfigFilename)
                Threading.Thread.Sleep(100)
                n = n + 1
                If n > 50 Then
                    Exit While
                End If
            End While

            ' With no XmlWriteMode this writes data only, without a schema. That is why the
            ' constructor has to reapply the primary key on the next load.
            oDataSetConfig.WriteXml(AppConfigFilename)

            Return Value
        Catch ex As Exception
            ' After a failure it waits five seconds and retries once. It returns Nothing whether
            ' or not the retry succeeds.
            Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch uix As Exception
                LogError.Write(uix, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function

#Region "Math Functions Preferences"

    ''' <summary>
    ''' This overload always reads the default MathFunctions.xml in the math functions folder.
    ''' </summary>
    Public Function GetMathFunctionsDataSet() As DataSet
        Return GetMathFunctionsDataSet(AppMathFunctionsFolder & "MathFunctions.xml")
    End Function

    ''' <summary>
    ''' Loads the file, or creates it when missing, and adds columns that older files lack, giving
    ''' existing rows defaults. The upgraded columns reach disk only when SaveMathFunctionsDataSet
    ''' is called. Any exception, including a file with no tables, hands control to
    ''' CreateMathFunctionsDataset, which overwrites the file with an empty table and discards its
    ''' rows.
    ''' </summary>
    Public Function GetMathFunctionsDataSet(ByVal SourceFile As String) As DataSet
        Try
            If Not File.Exists(SourceFile) Then
                Return CreateMathFunctionsDataset(SourceFile)
            End If
            Dim ds As New DataSet()
            ds.ReadXml(SourceFile, XmlReadMode.Auto)
            If ds.Tables(0).Columns("OrderID") Is Nothing Then
                ' OrderID is added without values, so existing rows hold DBNull in it.
                ds.Tables(0).Columns.Add("OrderID", GetType(Integer))
            End If
            If ds.Tables(0).Columns("RunonStartup") Is Nothing Then
                ds.Tables(0).Columns.Add("RunonStartup", GetType(Boolean))
                For Each dr As DataRow In ds.Tables(0).Rows
                    dr("RunonStartup") = False
                Next
            End If
            If ds.Tables(0).Columns("ActiveFieldChanged") Is Nothing Then
                ds.Tables(0).Columns.Add("ActiveFieldChanged", GetType(Boolean))
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' Existing rows default to True here, unlike the other added flag columns,
                    ' which default to False.
                    dr("ActiveFieldChanged") = True
                Next
            End If
            If ds.Tables(0).Columns("ActiveFormClose") Is Nothing Then
                ds.Tables(0).Columns.Add("ActiveFormClose", GetType(Boolean))
                For Each dr As DataRow In ds.Tables(0).Rows
                    dr("ActiveFormClose") = False
                Next
            End If
            If ds.Tables(0).Columns("ActiveFormOpen") Is Nothing Then
                ds.Tables(0).Columns.Add("ActiveFormOpen", GetType(Boolean))
                For Each dr As DataRow In ds.Tables(0).Rows
                    dr("ActiveFormOpen") = False
                Next
            End If
            Return ds
        Catch ex As Exception
            Return CreateMathFunctionsDataset(SourceFile)
        End Try
    End Function

    ''' <summary>
    ''' Always writes to the default MathFunctions.xml, even if the dataset came from another file
    ''' through the overload. Errors are only logged.
    ''' </summary>
    Public Sub SaveMathFunctionsDataSet(ByVal dataset As DataSet)
        Dim SourceFile As String = AppMathFunctionsFolder & "MathFunctions.xml"
        Try
            dataset.WriteXml(SourceFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveMathFunctionsDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the empty math functions table and writes it, with its schema, to the given path,
    ''' replacing any existing file. The table is added before the write, so the returned DataSet
    ''' has the full column set even when writing throws.
    ''' </summary>
    Public Function CreateMathFunctionsDataset(ByVal FileNameandPath As String) As DataSet


        Dim FuncionsDataSet As New DataSet()

        'Functions
        Dim FuncionsDataTable As New DataTable("MathFunctions")
        Try

            FuncionsDataTable.Columns.Add("Active", GetType(System.Boolean))
            FuncionsDataTable.Columns.Add("RunonStartup", GetType(System.Boolean))
            FuncionsDataTable.Columns.Add("ActiveFieldChanged", GetType(System.Boolean))
            FuncionsDataTable.Columns.Add("ActiveFormClose", GetType(System.Boolean))
            FuncionsDataTable.Columns.Add("ActiveFormOpen", GetType(System.Boolean))
            FuncionsDataTable.Columns.Add("Name", GetType(System.String))
            FuncionsDataTable.Columns.Add("Guid", GetType(System.Guid))
            FuncionsDataTable.Columns.Add("ResultField", GetType(System.String))
            FuncionsDataTable.Columns.Add("Formula", GetType(System.String))
            FuncionsDataTable.Columns.Add("OverRideField", GetType(System.String))
            FuncionsDataTable.Columns.Add("OrderID", GetType(System.Int32))
            FuncionsDataSet.Tables.Add(FuncionsDataTable)
            FuncionsDataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return FuncionsDataSet
        Catch ex As Exception
            Return FuncionsDataSet
        End Try

    End Function

#End Region

#Region "Custom Views Preferences"

    ''' <summary>
    ''' Loads or creates CustomViews.xml, then syncs it with the host's custom sub-entities. The
    ''' sync also saves the file, so every call rewrites it. The calendar columns are added after
    ''' that save, so an upgraded file lacks them on disk until SaveSubEntitiesDataSet runs. On any
    ''' exception an empty, unsynced dataset replaces the file.
    ''' </summary>
    Public Function GetSubEntitiesDataSet(ByVal HostFramework As ActFramework) As DataSet
        Dim FileNameandPath As String = AppCustomViewsFolder & "CustomViews.xml"
        Try
            'Custom Views - Subentities
            Dim oSubEntitiesDataSet As New DataSet()
            If Not File.Exists(FileNameandPath) Then
                oSubEntitiesDataSet = CreateSubEntitiesDataset(FileNameandPath)
                SyncSubEntitiesDataSet(HostFramework, oSubEntitiesDataSet)
            Else
                oSubEntitiesDataSet.ReadXml(FileNameandPath, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, oSubEntitiesDataSet)
            End If
            ' Only CalendarSwitch is checked. The five calendar columns are assumed to be either
            ' all present or all absent.
            If oSubEntitiesDataSet.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
                oSubEntitiesDataSet.Tables("CustomViews").Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
                oSubEntitiesDataSet.Tables("CustomViews").Columns.Add("CalendarDataEntryForm", Type.GetType("System.String"))
                oSubEntitiesDataSet.Tables("CustomViews").Columns.Add("CalendarStartDate", Type.GetType("System.String"))
                oSubEntitiesDataSet.Tables("CustomViews").Columns.Add("CalendarEndDate", Type.GetType("System.String"))
                oSubEntitiesDataSet.Tables("CustomViews").Columns.Add("CalendarDescription", Type.GetType("System.String"))
            End If
            Return oSubEntitiesDataSet
        Catch ex As Exception
            Return CreateSubEntitiesDataset(FileNameandPath)
        End Try
    End Function

    ''' <summary>
    ''' Writes the dataset with its schema to the fixed CustomViews.xml path. Errors are logged, not
    ''' raised.
    ''' </summary>
    Public Sub SaveSubEntitiesDataSet(ByVal dataset As DataSet)
        Dim SourceFile As String = AppCustomViewsFolder & "CustomViews.xml"
        Try
            dataset.WriteXml(SourceFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveSubEntitiesDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty CustomViews table and writes it with its schema, overwriting the given
    ''' path. It returns the in-memory set even when the write fails.
    ''' </summary>
    Public Function CreateSubEntitiesDataset(ByVal FileNameandPath As String) As DataSet

        Dim SubEntitiesDataSet As New DataSet()

        'Custom View Names
        Dim SubEntitiesDataTable As New DataTable("CustomViews")
        Try
            SubEntitiesDataTable.Columns.Add("ID", Type.GetType("System.Guid"))
            ' The icon and bitmap columns hold image bytes, which DataSet XML serializes as base64
            ' text.
            SubEntitiesDataTable.Columns.Add("icon", Type.GetType("System.Byte[]"))
            SubEntitiesDataTable.Columns.Add("bitmap", Type.GetType("System.Byte[]"))

            SubEntitiesDataTable.Columns.Add("DisplayName", Type.GetType("System.String"))
            SubEntitiesDataTable.Columns.Add("Name", Type.GetType("System.String"))
            SubEntitiesDataTable.Columns.Add("Description", Type.GetType("System.String"))
            SubEntitiesDataTable.Columns.Add("EntityType", Type.GetType("System.String"))

            SubEntitiesDataTable.Columns.Add("Tab", Type.GetType("System.Boolean"))
            SubEntitiesDataTable.Columns.Add("Menu", Type.GetType("System.Boolean"))
            SubEntitiesDataTable.Columns.Add("View", Type.GetType("System.Boolean"))
            SubEntitiesDataTable.Columns.Add("Widget", Type.GetType("System.Boolean"))

            SubEntitiesDataTable.Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            SubEntitiesDataTable.Columns.Add("CalendarDataEntryForm", Type.GetType("System.String"))
            SubEntitiesDataTable.Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            SubEntitiesDataTable.Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            SubEntitiesDataTable.Columns.Add("CalendarDescription", Type.GetType("System.String"))

            SubEntitiesDataSet.Tables.Add(SubEntitiesDataTable)

            SubEntitiesDataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return SubEntitiesDataSet
        Catch ex As Exception
            Return SubEntitiesDataSet
        End Try

    End Function

    ''' <summary>
    ''' Works in two passes over the CustomViews rows: refresh or add a row for each host
    ''' sub-entity, then remove rows whose Name matches no sub-entity. The result is then saved.
    ''' Names are compared upper-cased, so "Invoices" matches "INVOICES". A Nothing dataset is
    ''' ignored.
    ''' </summary>
    Public Sub SyncSubEntitiesDataSet(ByVal HostFramework As ActFramework, ByVal ds As DataSet)
        Try
            If ds Is Nothing Then Exit Sub

            ' When the table is missing, the user is told, and a freshly created, empty table is
            ' added to the caller's dataset for the rest of this method.
            If ds.Tables("CustomViews") Is Nothing Then
                MessageBox.Show("A preference file is corrupted and will be recreated : " & AppCustomViewsFolder & "CustomViews.xml", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Dim FileNameandPath As String = AppCustomViewsFolder & "CustomViews.xml"
                ' Clone copies only the table's columns, not its rows. This step also rewrites the
                ' file on disk with an empty table.
                ds.Tables.Add(CreateSubEntitiesDataset(FileNameandPath).Tables("CustomViews").Clone())
            End If

            Dim Found As Boolean = False

            ' Only the first row with a matching name is refreshed. Only DisplayName and
            ' Description are copied, so the user's Tab, Menu, View and Widget choices are kept.
            For Each Descriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()
                Found = False
                For Each oDataRow As DataRow In ds.Tables("CustomViews").Rows
                    If oDataRow("Name").ToString().ToUpper() = Descriptor.Name.ToString.ToUpper Then
                        Found = True
                        oDataRow("DisplayName") = Descriptor.DisplayName
                        oDataRow("Description") = Descriptor.Description
                        oDataRow.AcceptChanges()
                        Exit For
                    End If
                Next

                If Found = False Then
                    ' New rows get a fresh Guid, the embedded default icon and bitmap, and the
                    ' flags Tab=True, Menu=False, View=True, Widget=False. Their calendar columns
                    ' stay DBNull.
                    Dim nDataRow As DataRow = ds.Tables("CustomViews").NewRow
                    nDataRow("ID") = Guid.NewGuid
                    nDataRow("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.ico"))
                    nDataRow("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp"), Drawing.Imaging.ImageFormat.Bmp)

                    nDataRow("DisplayName") = Descriptor.DisplayName
                    nDataRow("Name") = Descriptor.Name
                    nDataRow("Description") = Descriptor.Description
                    nDataRow("EntityType") = (Descriptor.EntityType).ToString

                    nDataRow("Tab") = True
                    nDataRow("Menu") = False
                    nDataRow("View") = True
                    nDataRow("Widget") = False
                    ds.Tables("CustomViews").Rows.Add(nDataRow)
                End If
            Next

            If Not ds.Tables.Count = 0 Then
                ' Rows to remove are collected first and removed afterwards. Removing them inside
                ' the indexed loop would shift the later rows and skip some.
                Dim RemoveCollection As New ArrayList()
                For I As Integer = 0 To ds.Tables("CustomViews").Rows.Count - 1
                    Found = False
                    Dim oDataRow As DataRow = ds.Tables("CustomViews").Rows(I)
                    ' The sub-entity list is fetched again for every row. A row whose entity no
                    ' longer exists in the host, such as one deleted there, ends up in
                    ' RemoveCollection.
                    For Each Descriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()
                        If oDataRow("Name").ToString().ToUpper() = Descriptor.Name.ToString.ToUpper Then
                            Found = True
                            Exit For
                        End If
                    Next
                    If Found = False Then
                        RemoveCollection.Add(ds.Tables("CustomViews").Rows(I))
                    End If
                Next

                For I As Integer = 0 To RemoveCollection.Count - 1
                    ds.Tables("CustomViews").Rows.Remove(RemoveCollection(I))
                Next
                ' Commits the added and refreshed rows, so the table carries no pending changes
                ' when it is saved.
                ds.Tables("CustomViews").AcceptChanges()

                SaveSubEntitiesDataSet(ds)


            End If

        Catch ex As Exception
            ' A failure part-way through leaves the caller's dataset partly synced and possibly
            ' not saved. It is only logged.
            LogError.Write(ex, "SyncSubEntitiesDataSet")
        End Try
    End Sub

#End Region


End Class

#End Region
