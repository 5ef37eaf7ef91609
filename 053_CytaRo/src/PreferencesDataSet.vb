' Passes the exception to the shared utilities logger under the fixed tag "Word.Addon".
Imports System.IO

Public Class PreferencesDataSet

    ''' <summary>
    ''' Table name given to the default file and used by GetValue and SetValue to look rows up.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"

#Region "Private Attributes"

#End Region

#Region "Public Attributes"
    Public Property AppDataFolder() As String
    Public Property AppDataFolderNetwork() As String
    Public Property AppACTDataBaseFolder() As String
    Public Property AppACTDataBaseFilesFolder() As String
    Public Property AppConfigFilename() As String
    Public Property xmlFileNameCalenderTableName() As String
#End Region

    ''' <summary>
    ''' In-memory copy of the preferences; each SetValue saves the whole set back to disk.
    ''' </summary>
    Private oDataSetConfig As New DataSet

    Public Sub New()
        Try

            ' The trailing backslash lets the file name be appended directly, giving
            ' Personal\CompanyName\Title\Dataset.v4.Config.xml.
            Me.AppDataFolder = _
            Environment.GetFolderPath(Environment.SpecialFolder.Personal) _
& "\" & My.Application.Info.CompanyName & "\" & My.Application.Info.Title & "\"
            Me.AppConfigFilename = AppDataFolder & "Dataset.v4.Config.xml"

            If Not FolderExists(Me.AppDataFolder) Then
                Directory.CreateDirectory(Me.AppDataFolder)
            End If

            If Not File.Exists(Me.AppConfigFilename) Then
                Me.CreateConfigXMlFile()
            End If

            With Me.oDataSetConfig
                Try
                    ' this should pass for most users
                    .ReadXml(Me.AppConfigFilename)
                    ' Rows.Find in GetValue and SetValue requires a primary key, so it is set on
                    ' PreferenceName after every load.
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                    ' at some point we will have confilt with a new schema, will need to junk the old file and
                    ' create a new one
                Catch ex As Exception
                    ' this should run the first time after an upgrade.
                    ' this could end up in a loop if the create does not work
                    File.Delete(Me.AppConfigFilename)
                    ' Recovery replaces an unreadable file with the three defaults, so stored
                    ' values are lost. If this second read also fails, the outer catch leaves the
                    ' DataSet without tables.
                    Me.CreateConfigXMlFile()
                    .ReadXml(Me.AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try
            End With


        Catch ex As Exception
            ' Errors are only logged, so the object can exist with no table. Later Get and Set
            ' calls then fail inside their own handlers.
            LogError.Write(ex, "PreferencesDataSet:New")

        End Try

    End Sub 'new

    ''' <summary>
    ''' Builds a fresh table with an auto-increment id and the three default switches, and saves it
    ''' to disk only. oDataSetConfig is not touched; the constructor reads the file afterwards.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        ' create datatable and columns
        Dim oDataSet As New DataSet()
        With oDataSet
            Dim AutoTbl As New DataTable(ConfigTableName)
            With AutoTbl
                Dim AutoNcol As DataColumn = .Columns.Add("id", Type.GetType("System.Int32"))
                AutoNcol.AutoIncrement = True
                .Columns.Add("PreferenceName", Type.GetType("System.String"))
                .Columns.Add("PreferenceValue", Type.GetType("System.String"))

                ' Set Primary Key
                .PrimaryKey = New DataColumn() {.Columns("PreferenceName")}

                ' set defaults
                Dim rPreferences As DataRow

                rPreferences = .NewRow
                rPreferences("PreferenceName") = "MasterSwitch"
                rPreferences("PreferenceValue") = "TRUE"
                .Rows.Add(rPreferences)

                rPreferences = .NewRow
                rPreferences("PreferenceName") = "AllowDragGroup"
                rPreferences("PreferenceValue") = "FALSE"
                .Rows.Add(rPreferences)

                rPreferences = .NewRow
                rPreferences("PreferenceName") = "AllowDragCompany"
                rPreferences("PreferenceValue") = "FALSE"
                .Rows.Add(rPreferences)

            End With ' AutoTbl
            .Tables.Add(AutoTbl)
            ' WriteSchema stores the column types and key in the file, so the next ReadXml
            ' rebuilds the same table shape.
            .WriteXml(Me.AppConfigFilename, XmlWriteMode.WriteSchema)
            .Tables.Remove(AutoTbl)
            .Dispose()
        End With
    End Sub 'Autotbl

    Public Function GetValue(ByVal AttributeName As String) As String
        ' get the value of an Xml ATTRIBUTE used by VL writer control
        Try
            ' The name is trimmed, so " MasterSwitch" finds MasterSwitch. A missing row, a DBNull
            ' value and any exception all return String.Empty.
            Dim rPreferences As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())
            If rPreferences Is Nothing Then
                Return String.Empty
            ElseIf rPreferences("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            Else
                Return rPreferences("PreferenceValue").ToString
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return String.Empty

        End Try

    End Function 'GetValue

    ''' <summary>
    ''' rowUpdated separates the two failure paths. An error before the row changes is logged and
    ''' the method returns. A failed file write is retried once after five seconds.
    ''' </summary>
    Public Sub SetValue(ByVal AttributeName As String, ByVal Value As String)
        ' save a value of a attribute  in a datase and in the config xml file
        ' do not write new files
        Dim rowUpdated As Boolean = False
        Try
            Dim rPreferences As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())
            If rPreferences Is Nothing Then
                rPreferences = oDataSetConfig.Tables(ConfigTableName).NewRow
                rPreferences("PreferenceName") = AttributeName.Trim()
                rPreferences("PreferenceValue") = Value
                ' Find returned Nothing, so adding this row cannot duplicate the PreferenceName
                ' key.
                oDataSetConfig.Tables(0).Rows.Add(rPreferences)
            Else
                rPreferences("PreferenceValue") = Value
            End If
            rowUpdated = True

            oDataSetConfig.WriteXml(Me.AppConfigFilename)

        Catch ex As Exception
            If Not rowUpdated Then
                LogError.Write(ex, "PreferencesDataSet:SetValue")
                Return
            End If
            ' The new value stays in memory even if both writes fail.
            Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(Me.AppConfigFilename)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
            End Try

        End Try
    End Sub 'SetValue

    ''' <summary>
    ''' Returns False both when nothing exists at the path and when the path names a file.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim dirInfo As New DirectoryInfo(FolderPath)

        Return dirInfo.Exists
    End Function 'FolderExist



End Class
