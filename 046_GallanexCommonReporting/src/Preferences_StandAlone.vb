' Holds the application's folder layout and user preferences, with preferences kept as name/value
' rows in a DataSet saved to an XML file. The constructor derives every path from the data folder,
' and some setters create their folders as they run. It then makes sure the config file exists,
' reads it, and restores the four formula colors. GetValue and SetValue find rows by the trimmed
' preference name, and every SetValue rewrites the whole file. Persisting property setters
' therefore only save once the constructor has loaded the DataSet.
Imports System.Drawing
Imports Gallanex.Common.Utilities

Public Class Preferences_StandAlone
    ''' <summary>
    ''' Name of the table that CreateConfigXMlFile writes and that GetValue and SetValue search.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"

    Private _AppDataFolder As String
    Dim _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String

    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String
    Private _AppMathFunctionsFolder As String
    Private _AppCustomViewsFolder As String

    ''' <summary>
    ''' Defaults kept when the config file holds no stored color for the matching preference.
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
    ''' In-memory copy of the config file; every preference read and write goes through it.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    Private oDataSetACTForms As New DataSet

    Public Property SharedPreferences() As Boolean
        Get
            ' Only the exact text TRUE counts as true; a missing preference comes back empty and
            ' so reads as False.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal value As Boolean)
            SetValue("SharedPreferences", IIf(value, "TRUE", "FALSE"))
        End Set
    End Property
    Public Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal Value As String)
            ' The folder is created on assignment when missing, so the file paths built from it
            ' point into an existing directory.
            _AppDataFolder = Value
            If IO.Directory.Exists(_AppDataFolder) = False Then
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
            If IO.Directory.Exists(_AppCustomViewsFolder) = False Then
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
            If IO.Directory.Exists(_AppMathFunctionsFolder) = False Then
                IO.Directory.CreateDirectory(_AppMathFunctionsFolder)
            End If
        End Set
    End Property

    Public Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal Value As String)
            ' Unlike the data, math-function and custom-view folders, this setter only stores the
            ' path and creates no directory.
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
        Set(ByVal value As Color)
            _FormulaResultsNonActiveBackground = value
            ' Stored as the signed ARGB integer turned into text, e.g. opaque white becomes -1;
            ' the constructor turns it back with Color.FromArgb.
            SetValue("FormulaResultsNonActiveBackground", value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldNonActiveBackground() As Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal value As Color)
            _FormulaFieldNonActiveBackground = value
            SetValue("FormulaFieldNonActiveBackground", value.ToArgb)
        End Set
    End Property

    Public Property FormulaResultsActiveBackground() As Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal value As Color)
            _FormulaResultsActiveBackground = value
            SetValue("FormulaResultsActiveBackground", value.ToArgb)
        End Set
    End Property

    Public Property FormulaFieldActiveBackground() As Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal value As Color)
            _FormulaFieldActiveBackground = value
            SetValue("FormulaFieldActiveBackground", value.ToArgb)
        End Set
    End Property

    Public Sub New(ByVal sAppDataFolder As String)
        Try
            ' Paths are joined by plain concatenation, so sAppDataFolder needs a trailing
            ' separator: "C:\Data\" gives "C:\Data\MathFunctions\", while "C:\Data" gives
            ' "C:\DataMathFunctions\".
            AppDataFolder = sAppDataFolder

            ' This must be set before CreateConfigXMlFile runs, because that method writes to
            ' AppConfigFilename.
            AppConfigFilename = AppDataFolder + "Gallanex.UI.Custom.v4.Config.xml"
            xmlFileNameBaseLayoutViewSchema = AppDataFolder + "ViewSchema.xml"


            AppMathFunctionsFolder = sAppDataFolder + "MathFunctions\"
            AppCustomViewsFolder = sAppDataFolder + "CustomViews\"

            ' These build on AppCustomViewsFolder, so it has to be assigned first.
            xmlFileNameBaseLayoutNavBar = AppCustomViewsFolder + "NavBarLayout.xml"
            xmlFileNameBaseLayoutNavBarFactory = AppCustomViewsFolder + "NavBarLayoutFactory.xml"
            xmlFileNameBaseLayoutLookupManager = AppCustomViewsFolder + "LookupManagerLayout.xml"
            xmlFileNameBaseLayoutLookupManagerFactory = AppCustomViewsFolder + "LookupManagerNavBarLayoutFactory.xml"

            If IO.File.Exists(AppConfigFilename) = False Then
                CreateConfigXMlFile()
            End If
            Try
                oDataSetConfig.ReadXml(AppConfigFilename)
                ' Rows.Find in GetValue and SetValue needs a primary key, so it is set on the
                ' first table right after reading.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}

            Catch ex As Exception
                ' An unreadable file is deleted and replaced by the default one, which holds only
                ' the skin style, so every stored preference is lost in that case.
                IO.File.Delete(AppConfigFilename)
                CreateConfigXMlFile()
                oDataSetConfig.ReadXml(AppConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            ' GetValue returns Nothing after a lookup error, and VB compares Nothing as equal to
            ' the empty string, so both cases keep the default color.
            If GetValue("FormulaFieldActiveBackground") <> String.Empty Then
                ' Assigning through the property passes the value back through SetValue, so each
                ' restored color also rewrites the config file.
                FormulaFieldActiveBackground = Color.FromArgb(CInt(GetValue("FormulaFieldActiveBackground")))
            End If
            If GetValue("FormulaResultsActiveBackground") <> String.Empty Then
                FormulaResultsActiveBackground = Color.FromArgb(CInt(GetValue("FormulaResultsActiveBackground")))
            End If
            If GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then
                FormulaFieldNonActiveBackground = Color.FromArgb(CInt(GetValue("FormulaFieldNonActiveBackground")))
            End If
            If GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then
                FormulaResultsNonActiveBackground = Color.FromArgb(CInt(GetValue("FormulaResultsNonActiveBackground")))
            End If

        Catch ex As Exception
            ' Any other failure is only logged, leaving the object with whatever paths and colors
            ' were set before it.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
    ''' <summary>
    ''' Writes a fresh config file to AppConfigFilename with an auto-increment id, PreferenceName as
    ''' primary key, PreferenceValue and one default skin row. WriteSchema stores the table name and
    ''' column types, so a later ReadXml rebuilds the same table.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable(ConfigTableName)

        Dim oDataColumn As DataColumn
        oDataColumn = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        oDataColumn.AutoIncrement = True

        oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        oDataTable.PrimaryKey = New DataColumn() {oDataTable.Columns("PreferenceName")}

        Dim oDataRow As DataRow
        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Skin.StyleName"
        oDataRow("PreferenceValue") = "iMaginary"
        oDataTable.Rows.Add(oDataRow)

        oDataSet.Tables.Add(oDataTable)

        oDataSet.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)

        ' The table is detached and the DataSet disposed; only the written file is kept.
        oDataSet.Tables.Remove(oDataTable)
        oDataSet.Dispose()
    End Sub

    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            ' The name is trimmed before the key lookup, as in SetValue, so " Skin.StyleName "
            ' finds the same row as "Skin.StyleName".
            Dim oRow As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oRow Is Nothing Then Return String.Empty
            ' A null value in the row is reported as empty, the same as a missing row.
            If oRow.Item("PreferenceValue") Is DBNull.Value Then Return String.Empty
            Return oRow.Item("PreferenceValue")
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds a row when the trimmed name is new, otherwise overwrites its value, then rewrites the
    ''' whole config file. Returns Value on success and Nothing when the write keeps failing.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim oRow As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oRow Is Nothing Then
                Dim oRowNew As DataRow
                oRowNew = Me.oDataSetConfig.Tables(ConfigTableName).NewRow()
                oRowNew.Item("PreferenceName") = AttributeName.Trim
                oRowNew.Item("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oRowNew)
            Else
                oRow("PreferenceValue") = Value
            End If

            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            ' After a failed write the calling thread is blocked for five seconds before one more
            ' attempt; if that also fails, Nothing is returned.
            System.Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            ' After a successful retry the in-memory value is read back, and Value is returned
            ' only when it matches.
            If GetValue(AttributeName) = Value Then Return Value
            Return Nothing
        End Try
    End Function

End Class
