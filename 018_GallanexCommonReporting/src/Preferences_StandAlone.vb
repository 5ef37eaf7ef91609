' Keeps application-wide preferences as name/value rows in one XML file under the data folder,
' loaded into an in-memory DataSet. The constructor derives every folder and layout path from the
' data folder. It creates the config file with a seed row when the file is missing or unreadable,
' loads it, and keys the table on PreferenceName so GetValue and SetValue can use Rows.Find.
' SetValue rewrites the whole file on each call. The four formula colors live both in fields and
' in the file, and their setters persist through SetValue, so they need the file loaded first.
Imports System.Drawing

Public Class Preferences_StandAlone
    ''' <summary>
    ''' Table name written by CreateConfigXMlFile and looked up by GetValue and SetValue; a loaded
    ''' file must contain a table with this name.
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
    ''' Defaults used until the constructor finds stored ARGB values for these colors.
    ''' </summary>
    Private _FormulaFieldActiveBackground As Drawing.Color = System.Drawing.Color.LightYellow
    Private _FormulaResultsActiveBackground As Drawing.Color = System.Drawing.Color.LightGreen
    Private _FormulaFieldNonActiveBackground As Drawing.Color = System.Drawing.Color.WhiteSmoke
    Private _FormulaResultsNonActiveBackground As Drawing.Color = System.Drawing.Color.WhiteSmoke

    ''' <summary>
    ''' Layout file paths, all built in the constructor from the data folder or from the CustomViews
    ''' folder under it.
    ''' </summary>
    Friend _xmlFileNameBaseLayoutLookupManager As String
    Friend _xmlFileNameBaseLayoutLookupManagerFactory As String
    Friend _xmlFileNameBaseLayoutNavBar As String
    Friend _xmlFileNameBaseLayoutNavBarFactory As String
    Friend _xmlFileNameBaseLayoutViewSchema As String

    ''' <summary>
    ''' Holds the loaded config file; every preference read and write goes through its ConfigDataSet
    ''' table.
    ''' </summary>
    Dim oDataSetConfig As New System.Data.DataSet
    Dim oDataSetACTForms As New System.Data.DataSet
    Dim logger As Global.Gallanex.Common.Reporting.ReportLogFile = Nothing

    Public Property SharedPreferences() As Boolean
        Get
            ' Only a stored value equal to "TRUE" reads as True; a missing row or any other text
            ' reads as False. The setter writes the flag to the file straight away.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal lSharedPreferences As Boolean)
            SetValue("SharedPreferences", IIf(lSharedPreferences, "TRUE", "FALSE"))
        End Set
    End Property

    Public Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal sAppDataFolder As String)
            ' Setting a folder creates it when absent, so the path must be valid and creatable or
            ' the setter throws.
            _AppDataFolder = sAppDataFolder
            If Not System.IO.Directory.Exists(_AppDataFolder) Then
                System.IO.Directory.CreateDirectory(_AppDataFolder)
            End If
        End Set
    End Property
    Public Property AppCustomViewsFolder() As String
        Get
            Return _AppCustomViewsFolder
        End Get
        Set(ByVal sAppCustomViewsFolder As String)
            _AppCustomViewsFolder = sAppCustomViewsFolder
            If Not System.IO.Directory.Exists(_AppCustomViewsFolder) Then
                System.IO.Directory.CreateDirectory(_AppCustomViewsFolder)
            End If
        End Set
    End Property
    Public Property AppMathFunctionsFolder() As String
        Get
            Return _AppMathFunctionsFolder
        End Get
        Set(ByVal sAppMathFunctionsFolder As String)
            _AppMathFunctionsFolder = sAppMathFunctionsFolder
            If Not System.IO.Directory.Exists(_AppMathFunctionsFolder) Then
                System.IO.Directory.CreateDirectory(_AppMathFunctionsFolder)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the folder properties above, these two are stored exactly as given, and nothing is
    ''' created on disk.
    ''' </summary>
    Public Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal sAppACTDataBaseFolder As String)
            _AppACTDataBaseFolder = sAppACTDataBaseFolder
        End Set
    End Property
    Public Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal sAppACTDataBaseFilesFolder As String)
            _AppACTDataBaseFilesFolder = sAppACTDataBaseFilesFolder
        End Set
    End Property
    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal sAppConfigFilename As String)
            _AppConfigFilename = sAppConfigFilename
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutLookupManagerFactory() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManagerFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutLookupManagerFactory = value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutLookupManager() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManager
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutLookupManager = value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutNavBarFactory() As String
        Get
            Return _xmlFileNameBaseLayoutNavBarFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutNavBarFactory = value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutNavBar() As String
        Get
            Return _xmlFileNameBaseLayoutNavBar
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutNavBar = value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutViewSchema() As String
        Get
            Return _xmlFileNameBaseLayoutViewSchema
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutViewSchema = value
        End Set
    End Property

    Public Property FormulaResultsNonActiveBackground() As Drawing.Color
        Get
            Return _FormulaResultsNonActiveBackground
        End Get
        Set(ByVal value As Drawing.Color)
            _FormulaResultsNonActiveBackground = value
            ' ToArgb gives a signed Integer that is stored as text; opaque black, for example, is
            ' stored as -16777216. Setting any of these colors rewrites the config file.
            SetValue("FormulaResultsNonActiveBackground", value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldNonActiveBackground() As Drawing.Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal value As Drawing.Color)
            _FormulaFieldNonActiveBackground = value
            SetValue("FormulaFieldNonActiveBackground", value.ToArgb)
        End Set
    End Property
    Public Property FormulaResultsActiveBackground() As Drawing.Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal value As Drawing.Color)
            _FormulaResultsActiveBackground = value
            SetValue("FormulaResultsActiveBackground", value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldActiveBackground() As Drawing.Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal value As Drawing.Color)
            _FormulaFieldActiveBackground = value
            SetValue("FormulaFieldActiveBackground", value.ToArgb)
        End Set
    End Property
    ''' <summary>
    ''' sAppDataFolder must end with a backslash. For example, "C:\Data\" gives
    ''' "C:\Data\Gallanex.UI.Custom.v10.Config.xml" and "C:\Data\CustomViews\".
    ''' </summary>
    Public Sub New(ByVal sAppDataFolder As String)
        Try
            logger = New Global.Gallanex.Common.Reporting.ReportLogFile("", True, False)

            ' Order matters here. AppConfigFilename must be set before CreateConfigXMlFile or
            ' SetValue run, and AppCustomViewsFolder must be set before the layout paths built
            ' from it.
            AppDataFolder = sAppDataFolder
            logger.Write(" Report Common Preferences : AppDataFolder " & AppDataFolder & ControlChars.Cr)
            AppConfigFilename = AppDataFolder & "Gallanex.UI.Custom.v10.Config.xml"
            logger.Write(" Report Common Preferences : AppConfigFilename " & AppConfigFilename & "" & ControlChars.Cr)
            xmlFileNameBaseLayoutViewSchema = AppDataFolder & "ViewSchema.xml"

            ' Assigning these two folder properties creates MathFunctions and CustomViews under
            ' the data folder if they are absent.
            AppMathFunctionsFolder = sAppDataFolder & "MathFunctions\"
            AppCustomViewsFolder = sAppDataFolder & "CustomViews\"
            xmlFileNameBaseLayoutNavBar = AppCustomViewsFolder & "NavBarLayout.xml"
            xmlFileNameBaseLayoutNavBarFactory = AppCustomViewsFolder & "NavBarLayoutFactory.xml"
            xmlFileNameBaseLayoutLookupManager = AppCustomViewsFolder & "LookupManagerLayout.xml"
            xmlFileNameBaseLayoutLookupManagerFactory = AppCustomViewsFolder & "LookupManagerNavBarLayoutFactory.xml"

            'Check if config XML file exists, if not create it
            If Not System.IO.File.Exists(AppConfigFilename) Then
                'Create new config xml file
                CreateConfigXMlFile()
                logger.Write(" Report Common Preferences : CreateConfigXMlFile " & AppConfigFilename & "" & ControlChars.Cr)
            End If
            Try
                'Load config XML into Dataset for read/write
                oDataSetConfig.ReadXml(AppConfigFilename)
                ' Sets the key explicitly so that Rows.Find in GetValue and SetValue has a key to
                ' search on, whatever the file itself declares.
                oDataSetConfig.Tables(0).PrimaryKey = New System.Data.DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                logger.Write(" Report Common Preferences : ERROR " & ex.Message & "" & ControlChars.Cr)
                ' An unreadable file is discarded and replaced by a fresh one holding only the
                ' seed row, so every stored preference is lost. If this second read also fails,
                ' the outer catch logs it and no table is loaded.
                System.IO.File.Delete(AppConfigFilename)
                CreateConfigXMlFile()
                oDataSetConfig.ReadXml(AppConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New System.Data.DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            ' A missing preference keeps the default color. The stored text is converted to
            ' Integer for FromArgb. Assigning through the property writes the value back to the
            ' file, once per stored color. When GetValue fails it returns Nothing, which VB
            ' compares as equal to an empty string, so that case also keeps the default.
            If GetValue("FormulaFieldActiveBackground") <> String.Empty Then FormulaFieldActiveBackground = System.Drawing.Color.FromArgb(GetValue("FormulaFieldActiveBackground"))
            If GetValue("FormulaResultsActiveBackground") <> String.Empty Then FormulaResultsActiveBackground = System.Drawing.Color.FromArgb(GetValue("FormulaResultsActiveBackground"))
            If GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then FormulaFieldNonActiveBackground = System.Drawing.Color.FromArgb(GetValue("FormulaFieldNonActiveBackground"))
            If GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then FormulaResultsNonActiveBackground = System.Drawing.Color.FromArgb(GetValue("FormulaResultsNonActiveBackground"))
        Catch ex As Exception
            ' Failures are only logged and the constructor never throws, so a caller may get an
            ' instance with no config table loaded.
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a new config file with its schema: the three columns plus one seed row for the skin
    ''' style. It overwrites AppConfigFilename and leaves oDataSetConfig untouched.
    ''' </summary>
    Sub CreateConfigXMlFile()
        Dim MyDataSet As New System.Data.DataSet()
        Dim MyTable As System.Data.DataTable = New DataTable(ConfigTableName)

        'Create Column 1: ID
        Dim IDColumn As System.Data.DataColumn = MyTable.Columns.Add("id", System.Type.GetType("System.Int32"))
        ' id numbers rows automatically. PreferenceName is the key, so two rows with the same name
        ' cannot coexist.
        IDColumn.AutoIncrement = True

        'Create Column 2: PreferenceName
        MyTable.Columns.Add("PreferenceName", System.Type.GetType("System.String"))


        'Create Column 3: PreferenceValue
        MyTable.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))


        Dim PrimaryKeyColumns(0) As System.Data.DataColumn
        PrimaryKeyColumns(0) = MyTable.Columns("PreferenceName")
        MyTable.PrimaryKey = PrimaryKeyColumns

        Dim MyDataRow As System.Data.DataRow

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Skin.StyleName"
        MyDataRow.Item("PreferenceValue") = "Office 2010 Blue"
        MyTable.Rows.Add(MyDataRow)

        MyDataSet.Tables.Add(MyTable)

        ' Writing the schema keeps the table name and column types when the file is read back.
        MyDataSet.WriteXml(AppConfigFilename, System.Data.XmlWriteMode.WriteSchema)

        MyDataSet.Tables.Remove(MyTable)
        MyDataSet.Dispose()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            ' Names are trimmed before lookup, so " Skin.StyleName " finds Skin.StyleName. A
            ' missing row and a null value both give an empty string.
            Dim row As System.Data.DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If row Is Nothing Then
                Return String.Empty
            Else
                If row.Item("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    Return CStr(row.Item("PreferenceValue"))
                End If
            End If
        Catch ex As Exception
            ' Any error, such as no loaded ConfigDataSet table, is logged and returns Nothing
            ' instead of throwing.
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try

    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            'Update Memory Dataset
            Dim MyDataRow As System.Data.DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            ' A new name is added under its trimmed form; an existing row only has its value
            ' replaced.
            If MyDataRow Is Nothing Then
                'Add Row
                MyDataRow = oDataSetConfig.Tables(ConfigTableName).NewRow()
                MyDataRow.Item("PreferenceName") = AttributeName.Trim
                MyDataRow.Item("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(MyDataRow)
            Else
                MyDataRow.Item("PreferenceValue") = Value
            End If

            'Write to XML File
            oDataSetConfig.WriteXml(AppConfigFilename)
            ' Value is returned only after the whole DataSet has been written to
            ' AppConfigFilename. This write omits the inline schema that CreateConfigXMlFile
            ' includes.
            Return Value
        Catch ex As Exception 'Saving in the same time
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:SetValue")
            ' On any failure, waits one second and tries the write once more. The value is returned
            ' when the retry stored it, else Nothing; the in-memory change is kept.
            System.Threading.Thread.Sleep(1000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch f As Exception
                Global.Gallanex.Common.Utilities.LogError.Write(f, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            If GetValue(AttributeName) = Value Then Return Value
            Return Nothing

        End Try
    End Function
End Class
