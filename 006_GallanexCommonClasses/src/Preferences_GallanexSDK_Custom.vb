' Keeps named preference values in an in-memory DataSet backed by an XML config file, along with
' folder and file paths built from one application data folder. It also loads, creates and saves
' two other XML tables: formula definitions and custom view rows, which are kept in step with the
' host framework's custom sub-entities. The constructor must run first. It may upgrade older
' preferences, then sets the paths (creating folders), writes a default config file if none
' exists, and loads that file into oDataSetConfig with PreferenceName as the primary key. GetValue
' and SetValue both look rows up by that key, and every SetValue rewrites the whole config file.
' The formula and custom view methods read their files on each call and add columns that older
' files lack.
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.Remoting.Messaging
Imports System.Data.SqlClient
Imports GeoTimeZone
Imports System.Xml
Imports Microsoft.Win32
Imports ToolkitSDK.GallanexConstantsVB
Imports System.Linq
Imports System.Data

Public Class Preferences_GallanexSDK_Custom

#Region " Constants "

    ''' <summary>
    ''' Must match the table name that CreateConfigXMlFile writes, because GetValue and SetValue
    ''' look the table up by this name. If no table has this name, the lookup yields Nothing, the
    ''' call throws, and the catch logs the error and returns Nothing.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"
    Const PowerNotesTableName As String = "PowerNotes"

#End Region

#Region " Member Variables "


    Private _AppDataFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String
    Dim AssemblyInfo As New AssemblyInfo
    Private _AppMathFunctionsFolder As String
    Private _AppCustomViewsFolder As String
    ''' <summary>
    ''' Full paths built from AppCustomViewsFolder in the constructor. Being Friend, other classes
    ''' in the assembly can read or change them directly, without the properties.
    ''' </summary>
    Friend _xmlFileNameBaseLayoutLookupManager As String
    Friend _xmlFileNameBaseLayoutLookupManagerFactory As String
    Friend _xmlFileNameBaseLayoutNavBar As String
    Friend _xmlFileNameBaseLayoutNavBarFactory As String
    Friend _xmlFileNameBaseLayoutViewSchema As String

#End Region

    ''' <summary>
    ''' Holds the loaded config file. All preference reads and writes go through this DataSet, and
    ''' the file on disk is only rewritten, in full, by SetValue or by a recreate.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    Private oDataSetACTForms As New DataSet

#Region " Properties "

    ''' <summary>
    ''' Stored as the text TRUE or FALSE. When reading, any other value, including the empty string
    ''' returned for a missing row, gives False. SharedPreferences is not among the seeded defaults,
    ''' so it reads False until it is first set.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get

            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)

        End Get

        Set(ByVal Value As Boolean)

            ' Goes through SetValue, so each assignment also saves the whole config file.
            SetValue("SharedPreferences", IIf(Value, "TRUE", "FALSE"))

        End Set
    End Property

    Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get

        Set(ByVal Value As String)

            _AppDataFolder = Value

            ' Directory.CreateDirectory also creates any missing parent folders, so a nested path
            ' works even when several levels are new.
            If Not Computer.FolderExists(_AppDataFolder) Then
                IO.Directory.CreateDirectory(_AppDataFolder)
            End If


        End Set
    End Property


    Public Property AppCustomViewsFolder As String
        Get
            Return _AppCustomViewsFolder
        End Get
        Set(value As String)
            _AppCustomViewsFolder = value
            If Not Computer.FolderExists(_AppCustomViewsFolder) Then
                IO.Directory.CreateDirectory(_AppCustomViewsFolder)
            End If
        End Set
    End Property
    Public Property AppMathFunctionsFolder As String
        Get
            Return _AppMathFunctionsFolder
        End Get
        Set(value As String)
            _AppMathFunctionsFolder = value
            If Not Computer.FolderExists(_AppMathFunctionsFolder) Then
                IO.Directory.CreateDirectory(_AppMathFunctionsFolder)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read from the given application on every call; nothing is cached and no folder is created.
    ''' </summary>
    ReadOnly Property AppDataFolderNetwork(ByVal ACTAPP As ActApplication) As String
        Get

            Return ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString

        End Get
    End Property

    ''' <summary>
    ''' Unlike AppDataFolder and the two folder properties above, this setter and the next two only
    ''' store the path; nothing is checked or created.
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

    Property xmlFileNameBaseLayoutViewSchema As String
        Get
            Return _xmlFileNameBaseLayoutViewSchema
        End Get
        Set(value As String)
            _xmlFileNameBaseLayoutViewSchema = value
        End Set
    End Property

#End Region

    Sub New(ByVal sAppDataFolder As String)

        ' Any failure here, including in the upgrade or in the recreate path, is only logged. The
        ' object then has no config table, so GetValue logs and returns Nothing and
        ' SharedPreferences reads False.
        Try

            'Look for previous versions of preference file and upgrade
            If Not Directory.Exists(GallanexEnumorators.GetPreferencePath & GallanexEnumorators.GallanexSupportFolder) Then
                ' Both upgrade steps run, in this order, only when the support folder under the
                ' preference path is missing, and they run before any path below is set.
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            ' Assigned through the property so the folder exists before the config file is written
            ' into it.
            AppDataFolder = sAppDataFolder
            ' Paths are joined with no separator, so sAppDataFolder must end in a backslash. For
            ' example, C:\Data\ gives C:\Data\SDK.ConfigV7.xml, while C:\Data would give
            ' C:\DataSDK.ConfigV7.xml.
            AppConfigFilename = AppDataFolder & "SDK.ConfigV7.xml"
            xmlFileNameBaseLayoutViewSchema = AppDataFolder & "ViewSchema.xml"
            AppMathFunctionsFolder = sAppDataFolder & "MathFunctions\"
            AppCustomViewsFolder = sAppDataFolder & "CustomViews\"
            ' These four paths are built from AppCustomViewsFolder, so they must be set after it.
            xmlFileNameBaseLayoutNavBar = AppCustomViewsFolder & "NavBarLayout.xml"
            xmlFileNameBaseLayoutNavBarFactory = AppCustomViewsFolder & "NavBarLayoutFactory.xml"
            xmlFileNameBaseLayoutLookupManager = AppCustomViewsFolder & "LookupManagerLayout.xml"
            xmlFileNameBaseLayoutLookupManagerFactory = AppCustomViewsFolder & "LookupManagerNavBarLayoutFactory.xml"

            'Preferences file does not exist, create it
            If Not File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If
            ' Rows.Find in GetValue and SetValue needs a primary key. Setting the key throws if
            ' two rows share a name, and ReadXml throws on broken XML. Tables(0) throws on a file
            ' with no tables. Each of these sends control to the catch.
            Try
                'Creat our DataSet 
                oDataSetConfig.ReadXml(AppConfigFilename)
                'Create a key for the ConfigDataSet Table
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' The recreate path deletes the file and writes defaults, so every stored
                ' preference is lost. If this second load fails as well, the outer catch only logs
                ' it.
                IO.File.Delete(AppConfigFilename)
                CreateConfigXMlFile()
                'Creat our DataSet 
                oDataSetConfig.ReadXml(AppConfigFilename)
                'Create a key for the ConfigDataSet Table
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

#Region " CreateConfigFile "

    ''' <summary>
    ''' Writes a fresh default config file at AppConfigFilename, overwriting any file there. It
    ''' builds one ConfigDataSet table with an auto-numbered id column, a PreferenceName key column
    ''' and a PreferenceValue column, and adds one row per default setting.
    ''' </summary>
    Sub CreateConfigXMlFile()

        Dim dsNew As New DataSet
        Dim dt As New DataTable(ConfigTableName)
        'Create Columns


        With dt.Columns.Add("id", Type.GetType("System.Int32"))
            ' Set column to be an autonumber
            .AutoIncrement = True
        End With

        dt.Columns.Add("PreferenceName", Type.GetType("System.String"))
        dt.Columns.Add("PreferenceValue", Type.GetType("System.String"))


        ' Create an array for DataColumn objects for the Primary Key.
        Dim PrimaryKeyColumns(0) As DataColumn

        ' Set the column to be the Primary Key.
        PrimaryKeyColumns(0) = _
            dt.Columns("PreferenceName")
        ' Because of this key, adding a second row with a name already in the table throws a
        ' ConstraintException, so each seeded name must be unique.
        dt.PrimaryKey = PrimaryKeyColumns

        ' Build a new row.

        Dim dr As DataRow
        ' Each default is a separate row. Switches are stored as the text TRUE or FALSE, the same
        ' form that SharedPreferences compares against.
        dr = dt.NewRow


        dr("PreferenceName") = "MasterSwitch"
        dr("PreferenceValue") = "TRUE"


        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "VirtualMode.CutOverCount"
        dr("PreferenceValue") = "1000"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "VirtualMode.Switch"
        dr("PreferenceValue") = "TRUE"


        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "NavBarSwitch"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "NavBarStyle"
        dr("PreferenceValue") = "ACT"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "LookupManagerSwitch"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "CustomFormsSwitch"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "GallanexTabControlSwitch"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "CustomFormsToByPass"
        ' Several type names stored in one string, each followed by a semicolon, including the
        ' last one.
        dr("PreferenceValue") = "Gallanex.UI.Toolkit.frmAbout;Gallanex.UI.Toolkit.frmWelcome;Janus.Windows.UI.Dock.Internal.JNSBZ;System.Windows.Forms.PropertyGridInternal;"


        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "ShowStartupWizard"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "RenameViewsSwitch"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "EmailButtonSwitch"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "PhoneButtonSwitch"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "DesignerToolbarSwitch"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "DefaultColorScheme"
        dr("PreferenceValue") = "Office - 2007"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "DefaultColorSchemeName"
        dr("PreferenceValue") = "Blue"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "TextMsgCarrier"
        ' Seeded as an empty string. GetValue returns the same empty string for a missing row, so
        ' callers cannot tell the two cases apart; the same holds for the String.Empty rows below.
        dr("PreferenceValue") = ""

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "IdenticalPreferenceFolder"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "PanelBackNextSwitch"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "PanelIntelliFindSwitch"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "IntelliFindSwitch"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "ACTViewToolbarSwitch"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "ACTStatusToolbarSwitch"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "ACT.Entity.Contact.Text"
        dr("PreferenceValue") = "Contact"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "ACT.Entity.Group.Text"
        dr("PreferenceValue") = "Group"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "ACT.Entity.Company.Text"
        dr("PreferenceValue") = "Company"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "ACT.Entity.Opportunity.Text"
        dr("PreferenceValue") = "Opportunity"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "ACT.Entity.Task.Text"
        dr("PreferenceValue") = "Task"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "AdminFormSync"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "UserFormSync"
        dr("PreferenceValue") = String.Empty

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "TeamFormSync"
        dr("PreferenceValue") = String.Empty

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "RoleFormSync"
        dr("PreferenceValue") = String.Empty

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "UserFormEdit"
        dr("PreferenceValue") = String.Empty

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "TeamFormEdit"
        dr("PreferenceValue") = String.Empty

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "RoleFormEdit"
        dr("PreferenceValue") = String.Empty

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "FormulaResultsNonActiveBackground"
        ' ToArgb returns an Int32, which is stored as decimal text in the string column. To get
        ' the color back, parse the text as an Int32 and pass it to Color.FromArgb.
        dr("PreferenceValue") = System.Drawing.Color.WhiteSmoke.ToArgb

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "FormulaFieldNonActiveBackground"
        dr("PreferenceValue") = System.Drawing.Color.WhiteSmoke.ToArgb

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "FormulaResultsActiveBackground"
        dr("PreferenceValue") = System.Drawing.Color.LightGreen.ToArgb

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "FormulaFieldActiveBackground"
        dr("PreferenceValue") = System.Drawing.Color.LightYellow.ToArgb

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "AutoRunTimer.StartOnOpen"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "AutoRunTimer.RoundUp"
        dr("PreferenceValue") = "FALSE"

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "RoundTimer"
        ' Numbers are stored as text as well; a caller must parse them before doing arithmetic.
        dr("PreferenceValue") = "1"

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "Thres1Time"
        dr("PreferenceValue") = "0"

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "Thres1Color"
        ' An opaque color has alpha 255 in the top byte, so its ARGB value is negative; White, for
        ' example, is stored as -1.
        dr("PreferenceValue") = System.Drawing.Color.White.ToArgb

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "Thres2Time"
        dr("PreferenceValue") = "0"

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "Thres2Color"
        dr("PreferenceValue") = System.Drawing.Color.LightYellow.ToArgb

        dt.Rows.Add(dr)

        dr = dt.NewRow

        dr("PreferenceName") = "Thres3Time"
        dr("PreferenceValue") = "0"

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "Thres3Color"
        dr("PreferenceValue") = System.Drawing.Color.Tomato.ToArgb

        dt.Rows.Add(dr)
        dr = dt.NewRow

        dr("PreferenceName") = "PullContactFields"
        dr("PreferenceValue") = "TRUE"

        dt.Rows.Add(dr)


        dr = dt.NewRow

        dr("PreferenceName") = "DisplayContactFields"
        dr("PreferenceValue") = "Prefix"

        dt.Rows.Add(dr)

        dsNew.Tables.Add(dt)
        ' WriteSchema puts the column types and primary key into the file, so the first load gets
        ' them back instead of inferring them.
        dsNew.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        ' The table is removed from dsNew before the DataSet is disposed; the rows live only in
        ' the file from here on.
        dsNew.Tables.Remove(dt)
        dsNew.Dispose()

    End Sub

#End Region

#Region " Get Config Value "

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this method instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Function GetValue(ByVal AttributeName As String) As String

        Try
            ' DataSet string comparison ignores case by default, so a padded or differently cased
            ' name such as " masterswitch " still finds the MasterSwitch row.
            Dim oRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If oRow Is Nothing Then
                ' Missing rows and DBNull values both come back as an empty string. Only an
                ' exception, logged in the catch, returns Nothing.
                Return String.Empty
            Else
                If oRow.Item("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return oRow.Item("PreferenceValue")
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

#End Region

#Region " Set Config Value "

    ''' <summary>
    ''' Adds the row if the name is new, otherwise overwrites its value. It then writes the whole
    ''' config DataSet to disk and returns the value it was given.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String


        Try
            ' The name is trimmed for the lookup and for a new row.
            Dim oRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If oRow Is Nothing Then
                Dim oNewRow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oNewRow.Item("PreferenceName") = AttributeName.Trim
                oNewRow.Item("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oNewRow)

            Else
                oRow.Item("PreferenceValue") = Value

            End If

            ' Polls every 100 ms while the file is reported in use. The counter reaches 51 after
            ' 51 sleeps, about 5.1 seconds, and then the loop exits and the write is attempted
            ' anyway. A file that is still locked makes WriteXml throw into the catch.
            Dim iTimer As Integer = 0
            While Computer.FileInUse(AppConfigFilename)
                'Wait one hundred milliseconds before checking again
                System.Threading.Thread.Sleep(100)

                iTimer = iTimer + 1

                If iTimer > 50 Then
                    Exit While
                End If
            End While

            ' Written without a schema, so on the next load the column types are inferred from the
            ' data, and the constructor sets the primary key again.
            oDataSetConfig.WriteXml(AppConfigFilename)

            Return Value

        Catch ex As Exception
            ' After a failed write, waits one second and tries once more. The function returns
            ' Nothing after any exception, whether or not the retry saved the file. With no config
            ' table loaded nothing is written.
            System.Threading.Thread.Sleep(1000)
            Try
                If oDataSetConfig.Tables.Contains(ConfigTableName) Then
                    oDataSetConfig.WriteXml(AppConfigFilename)
                Else
                    LogError.Write(ex, "PreferencesDataSet:SetValue")
                End If

            Catch exx As Exception
                LogError.Write(exx, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try

            Return Nothing
        End Try

    End Function

#End Region

#Region " Math Functions "

    ''' <summary>
    ''' Uses the default file MathFunctions.xml in the math functions folder, the same file that
    ''' SaveMathFunctionsDataSet writes.
    ''' </summary>
    Function GetMathFunctionsDataSet() As DataSet

        Return GetMathFunctionsDataSet(AppMathFunctionsFolder & "MathFunctions.xml")

    End Function

    ''' <summary>
    ''' If the file is missing, creates it with an empty table and returns that table. Otherwise
    ''' reads it and adds any column an older file lacks. Boolean columns are filled with a default
    ''' for every existing row, while Functions and OrderID are left DBNull. These additions exist
    ''' only in memory until SaveMathFunctionsDataSet is called.
    ''' </summary>
    Function GetMathFunctionsDataSet(ByVal SourceFile As String) As DataSet

        Dim dsMathFunctions As New DataSet

        Try

            If Not File.Exists(SourceFile) Then
                Return CreateMathFunctionsDataset(SourceFile)
            End If

            ' Auto mode uses the schema stored in the file when there is one and infers columns
            ' otherwise. A file with no tables makes Tables(0) throw into the catch.
            dsMathFunctions.ReadXml(SourceFile, XmlReadMode.Auto)
            If dsMathFunctions.Tables(0).Columns("Functions") Is Nothing Then
                dsMathFunctions.Tables(0).Columns.Add("Functions", GetType(String))
            End If
            If dsMathFunctions.Tables(0).Columns("OrderID") Is Nothing Then
                dsMathFunctions.Tables(0).Columns.Add("OrderID", GetType(Integer))
            End If
            If dsMathFunctions.Tables(0).Columns("RunonStartup") Is Nothing Then
                dsMathFunctions.Tables(0).Columns.Add("RunonStartup", GetType(Boolean))
                For Each r As DataRow In dsMathFunctions.Tables(0).Rows
                    r("RunonStartup") = False
                Next
            End If
            ' This is the one added column whose default for existing rows is True; every other
            ' added flag starts as False.
            If dsMathFunctions.Tables(0).Columns("ActiveFieldChanged") Is Nothing Then
                dsMathFunctions.Tables(0).Columns.Add("ActiveFieldChanged", GetType(Boolean))
                For Each r As DataRow In dsMathFunctions.Tables(0).Rows
                    r("ActiveFieldChanged") = True
                Next
            End If
            If dsMathFunctions.Tables(0).Columns("ActiveFormClose") Is Nothing Then
                dsMathFunctions.Tables(0).Columns.Add("ActiveFormClose", GetType(Boolean))
                For Each r As DataRow In dsMathFunctions.Tables(0).Rows
                    r("ActiveFormClose") = False
                Next
            End If
            If dsMathFunctions.Tables(0).Columns("ActiveFormOpen") Is Nothing Then
                dsMathFunctions.Tables(0).Columns.Add("ActiveFormOpen", GetType(Boolean))
                For Each r As DataRow In dsMathFunctions.Tables(0).Rows
                    r("ActiveFormOpen") = False
                Next
            End If
            If dsMathFunctions.Tables(0).Columns("RunStartup") Is Nothing Then
                dsMathFunctions.Tables(0).Columns.Add("RunStartup", GetType(Boolean))
                For Each r As DataRow In dsMathFunctions.Tables(0).Rows
                    r("RunStartup") = False
                Next
            End If
            If dsMathFunctions.Tables(0).Columns("RunShutdown") Is Nothing Then
                dsMathFunctions.Tables(0).Columns.Add("RunShutdown", GetType(Boolean))
                For Each r As DataRow In dsMathFunctions.Tables(0).Rows
                    r("RunShutdown") = False
                Next
            End If
            Return dsMathFunctions
        Catch ex As Exception
            ' A file that cannot be read is logged and left on disk; an empty formula table is
            ' returned.
            LogError.Write(ex, "GetMathFunctionsDataSet")
            Return CreateMathFunctionsDataset(Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Overwrites the default formulas file, schema included. A failure is only logged, so the
    ''' caller cannot tell whether anything was saved.
    ''' </summary>
    Sub SaveMathFunctionsDataSet(ByVal dataset As DataSet)

        Dim SourceFile As String = AppMathFunctionsFolder + "MathFunctions.xml"

        Try

            dataset.WriteXml(SourceFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveMathFunctionsDataSet")
        End Try

    End Sub

    ''' <summary>
    ''' Builds an empty MathFunctions table and returns it. The table is written to a file only when
    ''' a file name is given, which lets the read-error path return it without touching the bad file
    ''' on disk.
    ''' </summary>
    Function CreateMathFunctionsDataset(ByVal FileNameandPath As String) As DataSet

        Dim DataSet As New DataSet
        Dim dt As New DataTable("MathFunctions")

        Try

            dt.Columns.Add("Active", Type.GetType("System.Boolean"))
            dt.Columns.Add("RunonStartup", Type.GetType("System.Boolean"))
            dt.Columns.Add("ActiveFieldChanged", Type.GetType("System.Boolean"))
            dt.Columns.Add("ActiveFormClose", Type.GetType("System.Boolean"))
            dt.Columns.Add("ActiveFormOpen", Type.GetType("System.Boolean"))
            dt.Columns.Add("Name", Type.GetType("System.String"))
            ' Guid is typed, so it only keeps its type across a reload because the file is written
            ' with its schema.
            dt.Columns.Add("Guid", Type.GetType("System.Guid"))
            dt.Columns.Add("ResultField", Type.GetType("System.String"))
            dt.Columns.Add("Formula", Type.GetType("System.String"))
            dt.Columns.Add("Functions", Type.GetType("System.String"))
            dt.Columns.Add("OverRideField", Type.GetType("System.String"))
            dt.Columns.Add("OrderID", Type.GetType("System.Int32"))

            DataSet.Tables.Add(dt)

            ' If this write fails, the empty in-memory DataSet is still returned and the file is
            ' not created. Without a file name nothing is written.
            If FileNameandPath IsNot Nothing Then DataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)

            Return DataSet

        Catch ex As Exception

            Return DataSet
        End Try

    End Function

#End Region

#Region " SubEntities "
    ''' <summary>
    ''' Loads CustomViews.xml, or creates it empty if missing, and then syncs it against the host
    ''' framework's custom sub-entities; the sync also saves the file. After that it adds the
    ''' calendar columns that older files lack.
    ''' </summary>
    Function GetSubEntitiesDataSet(ByVal HostFramework As ActFramework) As DataSet

        Dim SourceFile As String = AppCustomViewsFolder + "CustomViews.xml"

        Try

            Dim DataSet As New DataSet

            If Not File.Exists(SourceFile) Then
                DataSet = CreateSubEntitiesDataset(SourceFile)
                SyncSubEntitiesDataSet(HostFramework, DataSet)
            Else
                DataSet.ReadXml(SourceFile, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, DataSet)
            End If

            ' All five calendar columns are added together, judged only by whether CalendarSwitch
            ' is present. They are added after the sync has saved, so an older file gains them on
            ' disk only when a caller saves the DataSet.
            If DataSet.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
                DataSet.Tables("CustomViews").Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
                DataSet.Tables("CustomViews").Columns.Add("CalendarDataEntryForm", Type.GetType("System.String"))
                DataSet.Tables("CustomViews").Columns.Add("CalendarStartDate", Type.GetType("System.String"))
                DataSet.Tables("CustomViews").Columns.Add("CalendarEndDate", Type.GetType("System.String"))
                DataSet.Tables("CustomViews").Columns.Add("CalendarDescription", Type.GetType("System.String"))

            End If

            Return DataSet
        Catch ex As Exception


            ' Any failure rewrites the file as an empty table, so every stored custom view row is
            ' discarded.
            Return CreateSubEntitiesDataset(SourceFile)
        End Try

    End Function

    Sub SaveSubEntitiesDataSet(ByVal dataset As DataSet)

        Dim SourceFile As String = AppCustomViewsFolder + "CustomViews.xml"
        Try

            dataset.WriteXml(SourceFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveSubEntitiesDataSet")
        End Try

    End Sub

    ''' <summary>
    ''' Builds an empty CustomViews table and writes it with its schema. There is no null check on
    ''' the path: a failed write is swallowed, and the unsaved table is still returned.
    ''' </summary>
    Function CreateSubEntitiesDataset(ByVal FileNameandPath As String) As DataSet

        Dim DataSet As New DataSet
        Dim dt As New DataTable("CustomViews")

        Try
            dt.Columns.Add("ID", Type.GetType("System.Guid"))
            ' Byte array columns are written to the XML as base64 text.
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
            dt.Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            dt.Columns.Add("CalendarDataEntryForm", Type.GetType("System.String"))
            dt.Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            dt.Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            dt.Columns.Add("CalendarDescription", Type.GetType("System.String"))

            DataSet.Tables.Add(dt)

            DataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)

            Return DataSet

        Catch ex As Exception

            Return DataSet
        End Try

    End Function

    ''' <summary>
    ''' First pass: for each host sub-entity, updates the matching row's display name and
    ''' description, or adds a new row with default flags and images. Second pass: removes rows
    ''' whose Name matches no sub-entity. It then saves the file, so every call rewrites
    ''' CustomViews.xml.
    ''' </summary>
    Sub SyncSubEntitiesDataSet(ByVal HostFramework As ActFramework, ByVal ds As DataSet)
        Try
            If ds Is Nothing Then
                Return
            End If
            ' The empty table's schema is cloned into the caller's DataSet, and the file on disk
            ' is rewritten empty at the same time.
            If ds.Tables("CustomViews") Is Nothing Then
                MessageBox.Show("A preference file is corrupted and will be recreated : " & AppCustomViewsFolder + "CustomViews.xml", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Dim FileNameWithPath As String = AppCustomViewsFolder + "CustomViews.xml"

                ' The empty table is added to the caller's DataSet object, because the parameter is
                ' ByVal and a replaced ds would not reach the caller.
                ds.Tables.Add(CreateSubEntitiesDataset(FileNameWithPath).Tables("CustomViews").Clone())

            End If
            Dim rowFound As Boolean = False
            'OK for each subentity just one row
            Dim r As DataRow
            For Each SubEntity As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                rowFound = False
                'Search if in ds. for now, no significant modifications
                For Each r In ds.Tables("CustomViews").Rows
                    ' Names are compared in upper case, so a row named orders matches a sub-entity
                    ' named Orders. Only the first matching row is updated; any later duplicate
                    ' stays as it was.
                    If CType(r("Name").ToString.ToUpper, String) = CType(SubEntity.Name.ToString.ToUpper, String) Then
                        rowFound = True
                        r("DisplayName") = SubEntity.DisplayName
                        r("Description") = SubEntity.Description
                        r.AcceptChanges()
                        Exit For
                    End If
                Next
                'Not found - add it
                If Not rowFound Then
                    Dim rr As DataRow
                    rr = ds.Tables("CustomViews").NewRow
                    ' A new row gets a fresh Guid, so a sub-entity that is removed and then added
                    ' back receives a different ID.
                    rr("ID") = Guid.NewGuid
                    rr("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.ico"))
                    rr("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)
                    rr("DisplayName") = SubEntity.DisplayName
                    rr("Name") = SubEntity.Name
                    rr("Description") = SubEntity.Description
                    rr("EntityType") = SubEntity.EntityType.ToString
                    'Tab is the minimum to avoid a reset
                    rr("Tab") = True
                    rr("Menu") = False
                    rr("View") = True
                    rr("Widget") = False
                    ds.Tables("CustomViews").Rows.Add(rr)
                End If
            Next
            'check now if our preference is correct and delete rows in data set if needed. Should not happen
            If ds.Tables.Count <> 0 Then
                Dim dsRowsToDelete As New ArrayList
                Dim i As Integer
                ' Rows are only collected in this loop and removed in the next one. Removing by
                ' index while looping would shift the later rows down, and some would be skipped.
                For i = 0 To ds.Tables("CustomViews").Rows.Count - 1
                    rowFound = False
                    r = ds.Tables("CustomViews").Rows.Item(i)
                    'get IDs of all custom entities
                    Dim Entities As CustomEntityDescriptor() = HostFramework.CustomEntities.GetCustomSubEntities
                    'check if ID is in the CE
                    For Each SubEntity As CustomEntityDescriptor In Entities
                        If CType(r("Name").ToString.ToUpper, String) = CType(SubEntity.Name.ToString.ToUpper, String) Then
                            rowFound = True
                            Exit For
                        End If
                    Next
                    If Not rowFound Then
                        'Delete row not in xml or in dataset
                        dsRowsToDelete.Add(ds.Tables("CustomViews").Rows.Item(i))
                    End If
                Next
                Dim k As Integer
                For k = 0 To dsRowsToDelete.Count - 1
                    ds.Tables("CustomViews").Rows.Remove(CType(dsRowsToDelete(k), DataRow))
                Next
                ' Removed rows and row edits are accepted before the save, so the written file
                ' holds only the rows that are left.
                ds.Tables("CustomViews").AcceptChanges()
                SaveSubEntitiesDataSet(ds)
            End If
        Catch ex As Exception
            ' If an exception is logged here, edits already made to ds stay in memory but may not
            ' have been saved.
            LogError.Write(ex, "SyncSubEntitiesDataSet")

        End Try

    End Sub
#End Region

End Class
