Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Windows.Forms

Public Class PreferencesDataSet
    Private Const ConfigTableName As String = "ConfigDataSet"

#Region " Document Folder Locations "

    Private _AppDataFolder As String
    Public Property AppDataFolder() As String
        'WordApp Data Folder
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal Value As String)
            _AppDataFolder = Value
        End Set
    End Property

    Private _AppTemplateFolder As String
    Public Property AppTemplateFolder() As String
        'WordApp Template Folder
        Get
            Return _AppTemplateFolder
        End Get
        Set(ByVal Value As String)
            _AppTemplateFolder = Value
        End Set
    End Property

    Private _AppDataFolderNetwork As String
    Public Property AppDataFolderNetwork() As String
        'Wordapp Network Data Folder
        Get
            Return _AppDataFolderNetwork
        End Get
        Set(ByVal Value As String)
            _AppDataFolderNetwork = Value
        End Set
    End Property

    Private _AppACTDataBaseFolder As String
    Public Property AppACTDataBaseFolder() As String
        'ACT! Database Folder
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFolder = Value
        End Set
    End Property

    Private _AppACTDataBaseFilesFolder As String
    Public Property AppACTDataBaseFilesFolder() As String
        'ACT! Database Folder
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFilesFolder = Value
        End Set
    End Property

#End Region

    Private _AppConfigFilename As String
    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal Value As String)
            _AppConfigFilename = Value
        End Set
    End Property

    Private AssemblyInfo As New AssemblyInfo
    Private oDataSetConfig As New DataSet

    Public Sub New(ByVal sAppDataFolder As String)
        MyBase.New()
        Try
            AppDataFolder = sAppDataFolder
            AppTemplateFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\" & TemplateFoldersNames.TemplateFolder & "\"
            AppConfigFilename = AppDataFolder & "Generic.v4.Config.xml"

            If Not FolderExists(AppTemplateFolder) Then Directory.CreateDirectory(AppTemplateFolder)
            If Not FolderExists(AppDataFolder) Then Directory.CreateDirectory(AppDataFolder)

            LoadXMLTemplates(DocEngine.oDSTemplatesCalendar, AppDataFolder & "Calendar Templates.xml", Application.StartupPath & InstallerTemplateFoldersNames.CalendarView, AppTemplateFolder & TemplateFoldersNames.CalendarView & "\")
            LoadXMLTemplates(DocEngine.oDSTemplatesCalendar, AppDataFolder & "Calendar Templates.xml", Application.StartupPath & InstallerTemplateFoldersNames.CalendarView, AppTemplateFolder & TemplateFoldersNames.CalendarView & "\")
            LoadXMLTemplates(DocEngine.oDSTemplatesActivities, AppDataFolder & "Activity Templates.xml", Application.StartupPath & InstallerTemplateFoldersNames.Activity, AppTemplateFolder & TemplateFoldersNames.Activity & "\")
            LoadXMLTemplates(DocEngine.oDSTemplatesEmail, AppDataFolder & "Email Templates.xml", Application.StartupPath & InstallerTemplateFoldersNames.Email, AppTemplateFolder & TemplateFoldersNames.Email & "\")
            LoadXMLTemplates(DocEngine.oDSTemplatesOpportunities, AppDataFolder & "Opportunity Templates.xml", Application.StartupPath & InstallerTemplateFoldersNames.OpportunityView, AppTemplateFolder & TemplateFoldersNames.OpportunityView & "\")
            LoadXMLTemplates(DocEngine.oDSTemplatesCustomViews, AppDataFolder & "CustomView Templates.xml", Application.StartupPath & InstallerTemplateFoldersNames.CustomView, AppTemplateFolder & TemplateFoldersNames.CustomView & "\")

            If Not File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If

            With oDataSetConfig
                Try
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try
            End With
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    Sub CreateConfigXMlFile()
        Dim dataCol As DataColumn
        Dim oDataSetConfig As New DataSet
        With oDataSetConfig
            ' add a new config table to the DataSet
            Dim ConfigTable As New DataTable(ConfigTableName)
            ' add a column to table ConfigTable, type System.Int32
            dataCol = ConfigTable.Columns.Add("id", Type.GetType("System.Int32"))
            ' configure the column as an autoincrement column
            dataCol.AutoIncrement = True

            ConfigTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
            ConfigTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))

            ' Make the PreferenceName column the primary key column.
            Dim PrimaryKeyColumns(0) As DataColumn
            PrimaryKeyColumns(0) = ConfigTable.Columns("PreferenceName")
            ConfigTable.PrimaryKey = PrimaryKeyColumns

            Dim drConfig As DataRow
            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "MasterSwitch"
            drConfig("PreferenceValue") = "TRUE"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "SelectedTemplate.Activity"
            drConfig("PreferenceValue") = "0"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "SelectedTemplate.Opportunity"
            drConfig("PreferenceValue") = "0"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "ReturnReceipt.Activity"
            drConfig("PreferenceValue") = "FALSE"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "ReturnReceipt.Opportunity"
            drConfig("PreferenceValue") = "FALSE"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "CreateHistory.Activity"
            drConfig("PreferenceValue") = "1"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "CreateHistory.Opportunity"
            drConfig("PreferenceValue") = "1"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "Total.FormatString"
            drConfig("PreferenceValue") = "c"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "Price.FormatString"
            drConfig("PreferenceValue") = "c"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "Discount.FormatString"
            drConfig("PreferenceValue") = "c"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "Cost.FormatString"
            drConfig("PreferenceValue") = "c"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "Quantity.FormatString"
            drConfig("PreferenceValue") = "N2"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "SubjectLine.Activity"
            drConfig("PreferenceValue") = "EmailSubject"
            ConfigTable.Rows.Add(drConfig)

            drConfig = ConfigTable.NewRow()
            drConfig("PreferenceName") = "SubjectLine.Opportunity"
            drConfig("PreferenceValue") = "EmailSubject"
            ConfigTable.Rows.Add(drConfig)

            'Add table to dataset and save it as a XML document 
            .Tables.Add(ConfigTable)
            .WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
            .Tables.Remove(ConfigTable)
            .Dispose()
        End With
    End Sub

#Region " Load/Save Preference Settings "

    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim drAtt As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If drAtt Is Nothing Then Return String.Empty
            If drAtt("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            Else
                Return drAtt("PreferenceValue").ToString()
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return String.Empty
        End Try
    End Function

    Public Sub SetValue(ByVal AttributeName As String, ByVal Value As String)
        Dim rowUpdated As Boolean = False
        Try
            Dim drAtt As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If drAtt Is Nothing Then
                Dim drNewRow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow()
                drNewRow("PreferenceName") = AttributeName.Trim
                drNewRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(drNewRow)
            Else
                drAtt("PreferenceValue") = Value
            End If
            rowUpdated = True
            oDataSetConfig.WriteXml(AppConfigFilename)
        Catch ex As Exception
            If Not rowUpdated Then
                LogError.Write(ex, "PreferencesDataSet:SetValue")
                Return
            End If
            System.Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
            End Try
        End Try
    End Sub

#End Region

    Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim Fld As New System.IO.DirectoryInfo(FolderPath)
        Return Fld.Exists
    End Function

    Public Shared Function GetXMLTemplatesName(ByVal Type As String) As String
        Select Case Type.ToUpper
            Case "CALENDAR"
                Return (DocEngine.Preferences.AppDataFolder & "Calendar Templates.xml")
            Case "ACTIVITIES"
                Return (DocEngine.Preferences.AppDataFolder & "Activity Templates.xml")
            Case "EMAILS"
                Return (DocEngine.Preferences.AppDataFolder & "Email Templates.xml")
            Case "OPPORTUNITIES"
                Return (DocEngine.Preferences.AppDataFolder & "Opportunity Templates.xml")
            Case "CUSTOMVIEWS"
                Return (DocEngine.Preferences.AppDataFolder & "CustomView Templates.xml")
        End Select
    End Function

    Public Sub SaveXMLTemplatesALL()
        SaveXMLTemplates(DocEngine.oDSTemplatesCalendar, AppDataFolder & "Calendar Templates.xml")
        SaveXMLTemplates(DocEngine.oDSTemplatesActivities, AppDataFolder & "Activity Templates.xml")
        SaveXMLTemplates(DocEngine.oDSTemplatesEmail, AppDataFolder & "Email Templates.xml")
        SaveXMLTemplates(DocEngine.oDSTemplatesOpportunities, AppDataFolder & "Opportunity Templates.xml")
        SaveXMLTemplates(DocEngine.oDSTemplatesCustomViews, AppDataFolder & "CustomView Templates.xml")
    End Sub

    Public Sub LoadXMLTemplates(ByVal dsTemplate As DataSet, ByVal FileName As String, ByVal InstallerTemplateFolder As String, ByVal UserTemplateFolder As String)
        Try
            If dsTemplate.Tables("EmailTemplates") IsNot Nothing Then dsTemplate.Tables("EmailTemplates").Rows.Clear()
            Dim ForceCreation As Boolean = False
            If System.IO.File.Exists(FileName) Then
                Try
                    dsTemplate.ReadXml(FileName)
                    If dsTemplate.Tables("EmailTemplates").Rows.Count = 0 Then ForceCreation = True
                Catch ex As Exception
                    If MessageBox.Show("The file is corrupted: " & FileName & vbCr & vbCr & " Do you want to repair it? ", "Corrupted File", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then
                        System.IO.File.Delete(FileName)
                        ForceCreation = True
                    Else
                        Exit Sub
                    End If
                End Try
            Else
                ForceCreation = True
            End If
            If ForceCreation Then
                Dim tbl As New DataTable("EmailTemplates")
                CreateDefaultTableFromTemplates(tbl, InstallerTemplateFolder, UserTemplateFolder)
                dsTemplate.Tables.Clear()
                dsTemplate.Tables.Add(tbl)
                SaveXMLTemplates(dsTemplate, FileName)
            End If
            dsTemplate.WriteXml(FileName, XmlWriteMode.WriteSchema)
            If dsTemplate.Tables("EmailTemplates") IsNot Nothing Then dsTemplate.Tables("EmailTemplates").Rows.Clear()
            dsTemplate.ReadXml(FileName)
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLEmailTemplates: " & FileName)
        End Try
    End Sub

    Public Shared Sub SaveXMLTemplates(ByVal dsTemplate As DataSet, ByVal FileName As String)
        Try
            dsTemplate.WriteXml(FileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveXMLEmailTemplates")
        End Try
    End Sub

    Public Sub CreateDefaultTableFromTemplates(ByVal tbl As DataTable, ByVal sTemplateFolder As String, ByVal sUserTemplateFolder As String)
        Dim aCol As DataColumn
        aCol = tbl.Columns.Add("Guid", Type.GetType("System.Guid"))
        tbl.Columns.Add("EmailTemplateTitle", Type.GetType("System.String"))
        tbl.Columns.Add("EmailTemplateLocation", Type.GetType("System.String"))
        tbl.Columns.Add("EmailTemplateType", Type.GetType("System.String"))

        If Not FolderExists(sTemplateFolder) Then Exit Sub

        If Not FolderExists(sUserTemplateFolder) Then
            Directory.CreateDirectory(sUserTemplateFolder)
            'Copy the installed templates to the user template folder
            Try
                Dim dir As DirectoryInfo = New DirectoryInfo(sTemplateFolder)
                Dim arrFi As FileInfo() = dir.GetFiles
                Dim fi As FileInfo
                For Each fi In arrFi
                    File.Copy(sTemplateFolder & fi.Name, sUserTemplateFolder & fi.Name, True)
                Next
            Catch ex As Exception
                MessageBox.Show("Problem installing printing templates: " & ex.Message, AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If

        Dim sFiles() As String = Directory.GetFiles(sUserTemplateFolder)
        Dim fs As System.Collections.IEnumerator = sFiles.GetEnumerator
        Dim sBuffer As String = String.Empty
        Dim dr As DataRow
        While fs.MoveNext()
            sBuffer = fs.Current.Substring(fs.Current.LastIndexof("\") + 1)
            dr = tbl.NewRow
            dr("Guid") = (System.Guid.NewGuid())
            dr("EmailTemplateTitle") = fs.Current().Substring(fs.Current.LastIndexof("\") + 1)
            dr("EmailTemplateLocation") = (fs.Current)
            dr("EmailTemplateType") = fs.Current().Substring(fs.Current.LastIndexof(".") + 1).ToUpper
            tbl.Rows.Add(dr)
        End While
    End Sub


End Class
