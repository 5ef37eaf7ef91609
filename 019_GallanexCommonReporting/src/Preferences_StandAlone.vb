' Keeps application preferences as name/value rows in an XML-backed DataSet and derives folder and
' layout file paths from one data folder. The constructor sets the folders (creating some on
' disk), builds file paths by plain concatenation, makes sure a readable config file exists, then
' overlays four stored colours on their defaults. GetValue and SetValue look rows up by
' PreferenceName through the table's primary key, and SetValue rewrites the whole file on every
' call, so SharedPreferences and the colour setters save immediately. The config file must be
' created or read before any preference is read or written.
#Region " Imports "

Imports System.Drawing

#End Region

#Region "Preferences_StandAlone"

Public Class Preferences_StandAlone
    ''' <summary>
    ''' GetValue and SetValue find the table by this name, so a config file must hold a table of
    ''' this name, as CreateConfigXMlFile writes it.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"

#Region " Properties "
    ''' <summary>
    ''' Stored as the text TRUE or FALSE; reading compares exactly with TRUE, so a missing row, a
    ''' lookup failure or text such as lower-case true all read as False.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get
            Return CBool(IIf(GetValue("SharedPreferences") = "TRUE", True, False))
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValue("SharedPreferences", CStr(IIf(Value, "TRUE", "FALSE")))
        End Set
    End Property

    Private _AppDataFolder As String
    ''' <summary>
    ''' Setting the path creates the directory if it is missing, along with any missing parent
    ''' directories.
    ''' </summary>
    Public Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal value As String)
            _AppDataFolder = value
            If System.IO.Directory.Exists(_AppDataFolder) = False Then System.IO.Directory.CreateDirectory(_AppDataFolder)
        End Set
    End Property

    Private _AppCustomViewsFolder As String
    Public Property AppCustomViewsFolder() As String
        Get
            Return _AppCustomViewsFolder
        End Get
        Set(ByVal value As String)
            _AppCustomViewsFolder = value
            If System.IO.Directory.Exists(_AppCustomViewsFolder) = False Then System.IO.Directory.CreateDirectory(_AppCustomViewsFolder)
        End Set
    End Property

    Private _AppMathFunctionsFolder As String
    Public Property AppMathFunctionsFolder() As String
        Get
            Return _AppMathFunctionsFolder
        End Get
        Set(ByVal value As String)
            _AppMathFunctionsFolder = value
            If System.IO.Directory.Exists(_AppMathFunctionsFolder) = False Then System.IO.Directory.CreateDirectory(_AppMathFunctionsFolder)
        End Set
    End Property

    Private _AppACTDataBaseFolder As String
    ''' <summary>
    ''' Unlike AppDataFolder, this setter and the next only store the path: no directory is created
    ''' and the constructor leaves both unset.
    ''' </summary>
    Public Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFolder = value
        End Set
    End Property


    Private _AppACTDataBaseFilesFolder As String
    Public Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFilesFolder = value
        End Set
    End Property

    Private _AppLayoutFolder As String

    Private _AppLookupFolder As String

    Private _AppConfigFilename As String
    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal value As String)
            _AppConfigFilename = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults used when the config file holds no value; the constructor replaces each one that is
    ''' stored.
    ''' </summary>
    Private _FormulaFieldActiveBackground As Color = Color.LightYellow
    Private _FormulaResultsActiveBackground As Color = Color.LightGreen
    Private _FormulaFieldNonActiveBackground As Color = Color.WhiteSmoke
    Private _FormulaResultsNonActiveBackground As Color = Color.WhiteSmoke

    ''' <summary>
    ''' Friend, so code in the same assembly can change the path without going through the property.
    ''' </summary>
    Friend _xmlFileNameBaseLayoutLookupManagerFactory As String
    Public Property xmlFileNameBaseLayoutLookupManagerFactory() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManagerFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutLookupManagerFactory = value
        End Set
    End Property

    Friend _xmlFileNameBaseLayoutLookupManager As String
    Public Property xmlFileNameBaseLayoutLookupManager() As String
        Get
            Return _xmlFileNameBaseLayoutLookupManager
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutLookupManager = value
        End Set
    End Property

    Friend _xmlFileNameBaseLayoutNavBarFactory As String
    Public Property xmlFileNameBaseLayoutNavBarFactory() As String
        Get
            Return _xmlFileNameBaseLayoutNavBarFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutNavBarFactory = value
        End Set
    End Property


    Friend _xmlFileNameBaseLayoutNavBar As String
    Public Property xmlFileNameBaseLayoutNavBar() As String
        Get
            Return _xmlFileNameBaseLayoutNavBar
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutNavBar = value
        End Set
    End Property

    Friend _xmlFileNameBaseLayoutViewSchema As String
    Public Property xmlFileNameBaseLayoutViewSchema() As String
        Get
            Return _xmlFileNameBaseLayoutViewSchema
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutViewSchema = value
        End Set
    End Property

    ''' <summary>
    ''' Each colour setter stores the colour as its signed 32-bit ARGB value in text, so opaque
    ''' white (alpha, red, green and blue all 255) becomes -1; the constructor reverses this with
    ''' CInt and Color.FromArgb. A colour read back this way is not a named colour, so it does not
    ''' compare equal to its named default.
    ''' </summary>
    Public Property FormulaResultsNonActiveBackground() As Color
        Get
            Return _FormulaResultsNonActiveBackground
        End Get
        Set(ByVal Value As Color)
            Me._FormulaResultsNonActiveBackground = Value
            SetValue("FormulaResultsNonActiveBackground", Value.ToArgb.ToString)
        End Set
    End Property

    Public Property FormulaFieldNonActiveBackground() As Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal Value As Color)
            Me._FormulaFieldNonActiveBackground = Value
            SetValue("FormulaFieldNonActiveBackground", Value.ToArgb.ToString)
        End Set
    End Property

    Public Property FormulaResultsActiveBackground() As Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal Value As Color)
            Me._FormulaResultsActiveBackground = Value
            SetValue("FormulaResultsActiveBackground", Value.ToArgb.ToString)
        End Set
    End Property

    Public Property FormulaFieldActiveBackground() As Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal Value As Color)
            Me._FormulaFieldActiveBackground = Value
            SetValue("FormulaFieldActiveBackground", Value.ToArgb.ToString)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Holds the config table loaded from AppConfigFilename; every preference read and write goes
    ''' through it.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    Private oDataSetACTForms As New DataSet

    ''' <summary>
    ''' The folder must end with a path separator, since names are appended directly: with C:\Data\
    ''' the math folder is C:\Data\MathFunctions\, but with C:\Data it becomes
    ''' C:\DataMathFunctions\. Any failure is logged and swallowed, leaving an object that may be
    ''' only partly set up.
    ''' </summary>
    Public Sub New(ByVal sAppDataFolder As String)

        Try

            Me.AppDataFolder = sAppDataFolder

            Me.AppConfigFilename = Me.AppDataFolder & "Gallanex.UI.Custom.v5.Config.xml"

            Me.xmlFileNameBaseLayoutViewSchema = Me.AppDataFolder & "ViewSchema.xml"
            Me.AppMathFunctionsFolder = sAppDataFolder & "MathFunctions\"
            Me.AppCustomViewsFolder = sAppDataFolder & "CustomViews\"
            ' AppCustomViewsFolder has to be set first, because these four paths are built from
            ' it.
            Me.xmlFileNameBaseLayoutNavBar = Me.AppCustomViewsFolder & "NavBarLayout.xml"
            Me.xmlFileNameBaseLayoutNavBarFactory = Me.AppCustomViewsFolder & "NavBarLayoutFactory.xml"
            Me.xmlFileNameBaseLayoutLookupManager = Me.AppCustomViewsFolder & "LookupManagerLayout.xml"
            Me.xmlFileNameBaseLayoutLookupManagerFactory = Me.AppCustomViewsFolder & "LookupManagerNavBarLayoutFactory.xml"

            ' AppConfigFilename must already be set, since CreateConfigXMlFile writes to that
            ' path.
            If Not System.IO.File.Exists(Me.AppConfigFilename) Then
                CreateConfigXMlFile()
            End If
            Try

                Me.oDataSetConfig.ReadXml(Me.AppConfigFilename)
                ' SetValue writes the file without a schema, so a reread table has no key and all
                ' columns are inferred as text; the key is set again here because Rows.Find needs
                ' it. Duplicate PreferenceName rows make this line throw, which sends control to
                ' the recovery below.
                Me.oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {Me.oDataSetConfig.Tables(0).Columns("PreferenceName")}

            Catch ex As Exception
                'The file was probably corrupted
                System.IO.File.Delete(Me.AppConfigFilename)
                ' Recreating discards every stored preference and leaves only the default skin
                ' row; if the second read also fails, the outer handler logs it and the colours
                ' keep their defaults.
                CreateConfigXMlFile()
                Me.oDataSetConfig.ReadXml(Me.AppConfigFilename)
                Me.oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {Me.oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            ' Only stored colours are applied. Assigning through the property also calls SetValue,
            ' so the file is rewritten once for each stored colour. Non-numeric text makes CInt
            ' throw, which skips the remaining colours.
            If GetValue("FormulaFieldActiveBackground") <> String.Empty Then
                Me.FormulaFieldActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaFieldActiveBackground")))
            End If

            If GetValue("FormulaResultsActiveBackground") <> String.Empty Then
                Me.FormulaResultsActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaResultsActiveBackground")))
            End If

            If GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then
                Me.FormulaFieldNonActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaFieldNonActiveBackground")))
            End If

            If GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then
                Me.FormulaResultsNonActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaResultsNonActiveBackground")))
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a one-table DataSet with an auto-increment id, PreferenceName as primary key and
    ''' PreferenceValue, seeds one skin row, and writes it with its schema to AppConfigFilename,
    ''' overwriting any file there. It does not touch oDataSetConfig, so the caller must read the
    ''' file afterwards.
    ''' </summary>
    Public Sub CreateConfigXMlFile()


        Dim tempConfigDataSet As New DataSet
        'create data table
        Dim ConfigDataTable As New DataTable(ConfigTableName)
        Dim column As DataColumn
        Dim row As DataRow
        'create columns
        column = ConfigDataTable.Columns.Add("id", System.Type.GetType("System.Int32"))
        column.AutoIncrement = True
        ConfigDataTable.Columns.Add("PreferenceName", System.Type.GetType("System.String"))
        ConfigDataTable.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))

        ' With the schema written out, PreferenceName is marked as the key in the file this method
        ' creates.
        ConfigDataTable.PrimaryKey = New DataColumn() {ConfigDataTable.Columns("PreferenceName")}

        row = ConfigDataTable.NewRow()
        row.Item("PreferenceName") = "Skin.StyleName"
        row.Item("PreferenceValue") = "Office 2010 Blue"
        ConfigDataTable.Rows.Add(row)


        tempConfigDataSet.Tables.Add(ConfigDataTable)
        'write out file to disk
        tempConfigDataSet.WriteXml(Me.AppConfigFilename, System.Data.XmlWriteMode.WriteSchema)

        tempConfigDataSet.Tables.Remove(ConfigDataTable)
        tempConfigDataSet.Dispose()


    End Sub

    ''' <summary>
    ''' Trims the name and finds the row through the primary key. It returns an empty string for a
    ''' missing row or a DBNull value, and Nothing if the lookup throws, for example when no table
    ''' is loaded or no key is set. In VB string comparison Nothing equals an empty string, so the
    ''' constructor's checks treat a failed lookup the same as an absent value.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try

            Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())

            If row Is Nothing Then
                Return String.Empty
            Else
                If row.Item("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return CType(row.Item("PreferenceValue"), String)
                End If
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Updates the row if the trimmed name exists, otherwise adds it, then saves the whole DataSet
    ''' and returns Value. A name differing only in surrounding spaces updates the same row.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String

        Try

            Dim Row As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())

            If Row Is Nothing Then
                Dim newRow As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).NewRow
                newRow.Item("PreferenceName") = AttributeName.Trim
                newRow.Item("PreferenceValue") = Value
                ' Tables(0) is the same table as Tables(ConfigTableName) only while the DataSet
                ' holds just the one table.
                Me.oDataSetConfig.Tables(0).Rows.Add(newRow)
            Else
                Row.Item("PreferenceValue") = Value
            End If

            ' Written without the schema, so the next load infers column types and has no key
            ' until the constructor sets it.
            Me.oDataSetConfig.WriteXml(AppConfigFilename)

            Return Value

        Catch ex As Exception
            Utilities.LogError.Write(ex, "PreferencesDataSet:SetValue")
            ' A failed write blocks the calling thread for 5 seconds and retries once. Nothing
            ' is returned unless the retry stored the value.
            Threading.Thread.Sleep(5000)
            Try
                Me.oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex2 As Exception
                Utilities.LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            ' If the first failure happened before the row changed, the retry saves the old data
            ' and this comparison returns Nothing.
            If GetValue(AttributeName) = Value Then Return Value
            Return Nothing
        End Try

    End Function
End Class

#End Region
