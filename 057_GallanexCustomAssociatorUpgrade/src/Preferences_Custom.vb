' Keeps named string preferences in a one-table DataSet that is backed by an XML file. MySection
' is a small holder that SplitDelimitedLine uses for each split segment. The constructor must run
' first: it sets the folders, creates the file with a seed row if it is absent, reads the file and
' keys the table on PreferenceName. GetValue and SetValue then find rows by trimmed name through
' that key, and every SetValue rewrites the whole file.
Imports System.IO
Public Class MySection
    Public Section As String
    Public Sub New(ByVal newName As String)
        Section = newName
    End Sub
End Class

Public Class Preferences_Custom

    Private Const ConfigTableName As String = "ConfigDataSet"

#Region "private variables"
    Private _PreferenceFolder As String = String.Empty
    Private _PreferenceFolderShared As String = String.Empty
#End Region

#Region "public properties"

    Public Property SharedPreferences() As Boolean
        Get
            ' Only the exact upper-case text TRUE counts as true; a missing row gives an empty
            ' string and so False, as does any other casing.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            SetValue("SharedPreferences", IIf(Value, "TRUE", "FALSE"))
        End Set
    End Property

    Public Property PreferenceFolder() As String
        Get

            ' The getter adds the trailing backslash to the stored field itself, so ConfigFilename
            ' can append a bare file name; for example C:\Prefs becomes C:\Prefs\ on first read.
            If Not _PreferenceFolder.EndsWith("\") Then
                _PreferenceFolder = _PreferenceFolder + "\"
            End If
            Return _PreferenceFolder

        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value

            ' The setter creates the folder at once, so assigning a path that cannot be created
            ' throws from the setter.
            Try
                'make sure my folder exists 
                If Not System.IO.Directory.Exists(_PreferenceFolder) Then
                    System.IO.Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                'throw exception
                Throw ex
            End Try
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' An empty shared folder stays empty rather than becoming a lone backslash, which lets
            ' ConfigFilename fall back to the preference folder.
            If _PreferenceFolderShared <> String.Empty Then
                If Not _PreferenceFolderShared.EndsWith("\") Then
                    _PreferenceFolderShared = _PreferenceFolderShared + "\"
                End If
            End If
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property

    Public ReadOnly Property ConfigFilename() As String
        Get
            ' The file lives in the shared folder. If no shared folder was given, it lives in
            ' the preference folder.
            If _PreferenceFolderShared = String.Empty Then Return PreferenceFolder + "ConfigV4.xml"
            Return _PreferenceFolderShared + "ConfigV4.xml"
        End Get
    End Property

#End Region

#Region "constructors"
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        Dim columns() As DataColumn
        Try
            PreferenceFolder = sPreferenceFolder
            ' The shared folder is set and created only when one is given; otherwise
            ' ConfigFilename resolves to the preference folder.
            If sPreferenceFolderShared <> String.Empty Then
                PreferenceFolderShared = sPreferenceFolderShared
                If Not System.IO.Directory.Exists(PreferenceFolderShared) Then
                    System.IO.Directory.CreateDirectory(PreferenceFolderShared)
                End If
            End If
            If Not System.IO.File.Exists(ConfigFilename) Then
                CreateConfigXMlFile()
            End If
            Try
                oDataSetConfig.ReadXml(ConfigFilename)
                ReDim columns(0)
                ' The primary key is set after reading because Rows.Find in GetValue and SetValue
                ' needs a key on PreferenceName.
                columns(0) = oDataSetConfig.Tables(0).Columns("PreferenceName")
                oDataSetConfig.Tables(0).PrimaryKey = columns
            Catch ex1 As Exception

                ' Any read failure, such as a damaged file, deletes the file and starts again from
                ' a fresh seeded one; if that second read also fails, the error goes to the outer
                ' catch and is rethrown.
                System.IO.File.Delete(Me.ConfigFilename)
                Me.CreateConfigXMlFile()
                oDataSetConfig.ReadXml(ConfigFilename)
                ReDim columns(0)
                columns(0) = oDataSetConfig.Tables(0).Columns("PreferenceName")
                oDataSetConfig.Tables(0).PrimaryKey = columns
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Public Sub CreateConfigXMlFile()
        Dim NewDataSet As New DataSet
        ' GetValue and SetValue look the table up by this name once the file has been read back.
        Dim NewTable As DataTable = New DataTable(ConfigTableName)
        Dim column As DataColumn
        column = NewTable.Columns.Add("id", System.Type.GetType("System.Int32"))
        column.AutoIncrement = True
        NewTable.Columns.Add("PreferenceName", System.Type.GetType("System.String"))
        NewTable.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))
        Dim Columns(0) As DataColumn
        Columns(0) = NewTable.Columns("PreferenceName")
        NewTable.PrimaryKey = Columns

        ' Each new file starts with one row: MasterSwitch set to TRUE.
        Dim Row As DataRow = NewTable.NewRow
        Row.Item("PreferenceName") = "MasterSwitch"
        Row.Item("PreferenceValue") = "TRUE"
        NewTable.Rows.Add(Row)

        NewDataSet.Tables.Add(NewTable)
        NewDataSet.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
        ' Only the written file is kept; the constructor reads it back into oDataSetConfig.
        NewDataSet.Tables.Remove(NewTable)
        NewDataSet.Dispose()
    End Sub

    Private oDataSetConfig As New System.Data.DataSet
    Public Function GetValue(ByVal AttributeName As String) As String
        Dim drRow As DataRow

        Try
            ' Find matches the trimmed name on the primary key. A missing row and a DBNull value
            ' both give an empty string, so a caller cannot tell an absent preference from an
            ' empty one.
            drRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If drRow Is Nothing Then
                Return String.Empty
            Else
                If drRow("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    Return drRow("PreferenceValue")
                End If
            End If

        Catch ex As Exception

            Throw ex
        End Try
    End Function
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String

        Try
            Dim oRow As DataRow
            ' An unknown name adds a new row under its trimmed name; a known name only has its
            ' value replaced. Either way the whole DataSet is written back to ConfigFilename
            ' before the value is returned.
            oRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oRow Is Nothing Then
                'create new row
                oRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oRow.Item("PreferenceName") = AttributeName.Trim
                oRow.Item("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oRow)
            Else
                oRow.Item("PreferenceValue") = Value
            End If
            oDataSetConfig.WriteXml(Me.ConfigFilename)

            Return Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
