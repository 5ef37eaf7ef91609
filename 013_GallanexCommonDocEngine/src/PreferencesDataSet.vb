' Keeps user preferences as name/value rows in a DataSet that is saved to an XML file in the data
' folder, and loads and saves template lists as DataSets in their own XML files. The constructor
' makes sure the folder exists, writes a default config file if none is there, then reads it and
' keys the table on PreferenceName so GetValue and SetValue can find rows by name. SetValue writes
' the whole DataSet back to disk on every call. LoadXMLTemplates reads a template file, or
' rebuilds its table from the files in the user template folder, then writes it out and reads it
' back.
Option Explicit On

Imports System.IO
Imports Gallanex.Common.Utilities

Public Class PreferencesDataSet
  Private Const ConfigTableName As String = "ConfigDataSet"

  Private _AppDataFolder As String
  Private _AppTemplateFolder As String
  Private _AppDataFolderNetwork As String
  Private _AppACTDataBaseFolder As String
  Private _AppACTDataBaseFilesFolder As String
  Private _AppConfigFilename As String
  Private AssemblyInfo As New AssemblyInfo

  Property AppDataFolder() As String
    Get
      Return _AppDataFolder
    End Get
    Set(ByVal Value As String)
      _AppDataFolder = Value
    End Set
  End Property

  Property AppDataFolderNetwork() As String
    Get
      Return _AppDataFolderNetwork
    End Get
    Set(ByVal Value As String)
      _AppDataFolderNetwork = Value
    End Set
  End Property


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

  Private oDataSetConfig As New DataSet

  ''' <summary>
  ''' sAppDataFolder is expected to end with a path separator, because file names are appended to it
  ''' directly: "C:\Data\" gives "C:\Data\Generic.v6.Config.xml".
  ''' </summary>
  Sub New(ByVal sAppDataFolder As String)
    Try
      AppDataFolder = sAppDataFolder
      AppConfigFilename = AppDataFolder & "Generic.v6.Config.xml"

      If Not FolderExists(AppDataFolder) Then
        System.IO.Directory.CreateDirectory(AppDataFolder)
      End If

      If Not IO.File.Exists(AppConfigFilename) Then CreateConfigXMlFile()

      With oDataSetConfig
        Try
          .ReadXml(AppConfigFilename)
          ' The key is set here explicitly because files written later by SetValue carry no
          ' schema, so ReadXml infers the columns and no primary key comes back with them; without
          ' a key, Rows.Find would throw.
          .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
        Catch ex As Exception
          ' Any read failure replaces the file with the defaults, so every saved preference in it
          ' is lost.
          File.Delete(AppConfigFilename)
          CreateConfigXMlFile()
          .ReadXml(AppConfigFilename)
          .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
        End Try
      End With

    Catch ex As Exception
      ' If this outer handler runs, the DataSet may have no config table; GetValue then fails
      ' internally and returns an empty string.
      LogError.Write(ex, "PreferencesDataSet:New")
    End Try
  End Sub

  Sub CreateConfigXMlFile()
    Dim dsConfig As New DataSet
    Dim dtConfig As New DataTable(ConfigTableName)
    ' The id column only numbers the rows; the lookup key is PreferenceName, so adding a second
    ' row with the same name raises a constraint exception.
    Dim createId As DataColumn = dtConfig.Columns.Add("id", System.Type.GetType("System.Int32"))

    createId.AutoIncrement = True
    dtConfig.Columns.Add("PreferenceName", System.Type.GetType("System.String"))
    dtConfig.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))


    Dim PKColumn(0) As DataColumn
    PKColumn(0) = dtConfig.Columns("PreferenceName")
    dtConfig.PrimaryKey = PKColumn


    'add the initial values to the config
    Dim row = dtConfig.NewRow
    row("PreferenceName") = "MasterSwitch"
    row("PreferenceValue") = "TRUE"
    dtConfig.Rows.Add(row)


    row = dtConfig.NewRow
    row("PreferenceName") = "SelectedTemplate.Activity"
    row("PreferenceValue") = "0"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "SelectedTemplate.Opportunity"
    row("PreferenceValue") = "0"
    dtConfig.Rows.Add(row)


    row = dtConfig.NewRow
    row("PreferenceName") = "ReturnReceipt.Activity"
    row("PreferenceValue") = "FALSE"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "ReturnReceipt.Opportunity"
    row("PreferenceValue") = "FALSE"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "CreateHistory.Activity"
    row("PreferenceValue") = "1"
    dtConfig.Rows.Add(row)


    row = dtConfig.NewRow
    row("PreferenceName") = "CreateHistory.Opportunity"
    row("PreferenceValue") = "1"
    dtConfig.Rows.Add(row)

    'config values for specifying number formatting
    row = dtConfig.NewRow
    row("PreferenceName") = "Total.FormatString"
    row("PreferenceValue") = "c"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "Price.FormatString"
    row("PreferenceValue") = "c"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "Discount.FormatString"
    row("PreferenceValue") = "p"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "Cost.FormatString"
    row("PreferenceValue") = "c"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "Quantity.FormatString"
    row("PreferenceValue") = "N2"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "SubjectLine.Activity"
    row("PreferenceValue") = "EmailSubject"
    dtConfig.Rows.Add(row)

    row = dtConfig.NewRow
    row("PreferenceName") = "SubjectLine.Opportunity"
    row("PreferenceValue") = "EmailSubject"
    dtConfig.Rows.Add(row)

    dsConfig.Tables.Add(dtConfig)
    ' The schema is written so the first read gets the column types back; the table is then
    ' detached before the DataSet is disposed.
    dsConfig.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
    dsConfig.Tables.Remove(dtConfig)
    dsConfig.Dispose()
  End Sub


  ''' <summary>
  ''' Returns an empty string for a missing name, a null value or any error, so callers cannot tell
  ''' an absent preference from an empty one. The name is trimmed, so " MasterSwitch " finds
  ''' MasterSwitch.
  ''' </summary>
  <System.Diagnostics.DebuggerStepThrough()> Function GetValue(ByVal AttributeName As String) As String
    Try
      Dim keyValue = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
      If keyValue Is Nothing Then
        Return String.Empty
      End If
      If keyValue("PreferenceValue") Is DBNull.Value Then

        Return String.Empty
      Else
        Return keyValue("PreferenceValue").ToString
      End If
    Catch ex As Exception
      LogError.Write(ex, "PreferencesDataSet:GetValue")
      Return String.Empty
    End Try
  End Function

  ''' <summary>
  ''' Updates the row if the trimmed name exists and adds it otherwise, then saves the whole DataSet
  ''' to AppConfigFilename.
  ''' </summary>
  Sub SetValue(ByVal AttributeName As String, ByVal Value As String)
    Dim rowUpdated As Boolean = False
    Try
      'If the key cannot be found, create a new one
      Dim keyValue = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
      If keyValue Is Nothing Then
        Dim drNew = oDataSetConfig.Tables(ConfigTableName).NewRow()
        drNew("PreferenceName") = AttributeName.Trim
        drNew("PreferenceValue") = Value
        oDataSetConfig.Tables(0).Rows.Add(drNew)
      Else
        keyValue("PreferenceValue") = Value
      End If
      ' rowUpdated separates the two failure cases: an error before the in-memory change is only
      ' logged, while a failed file write gets one more try after a one-second pause.
      rowUpdated = True
      ' This write carries no schema, which is why the constructor sets the primary key itself on
      ' the next load.
      oDataSetConfig.WriteXml(AppConfigFilename)
    Catch ex As Exception
      If Not rowUpdated Then
        LogError.Write(ex, "PreferencesDataSet:SetValue")
        Return
      End If
      Threading.Thread.Sleep(1000)
      Try
        oDataSetConfig.WriteXml(AppConfigFilename)
      Catch exc As Exception
        LogError.Write(exc, "PreferencesDataSet:SetValue")
      End Try
    End Try
  End Sub


#Region "Date Storage Methods"
  ''' <summary>
  ''' DirectoryInfo.Exists is false both for a missing path and for a path that names a file.
  ''' </summary>
  Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
    Dim dir As DirectoryInfo = New DirectoryInfo(FolderPath)
    Return dir.Exists
  End Function

#End Region

  ''' <summary>
  ''' The file SaveXMLTemplatesALL writes a kind of templates to, in the DocEngine preferences
  ''' folder the callers create their PreferencesDataSet on (014's copy has this member, over
  ''' its shared DocEngine.Preferences).
  ''' </summary>
  Public Shared Function GetXMLTemplatesName(ByVal Type As String) As String
    ' Type is compared in upper case, so "Emails" returns Folder plus "EmailTemplates.xml"; any
    ' other value returns Nothing, and a Nothing argument throws at ToUpper.
    Dim Folder As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\"
    Select Case Type.ToUpper
      Case "CALENDAR" : Return Folder & "CalendarTemplates.xml"
      Case "ACTIVITIES" : Return Folder & "ActivityTemplates.xml"
      Case "EMAILS" : Return Folder & "EmailTemplates.xml"
      Case "OPPORTUNITIES" : Return Folder & "OpportunityTemplates.xml"
      Case "CUSTOMVIEWS" : Return Folder & "CustomViewTemplates.xml"
    End Select
    Return Nothing
  End Function

  ''' <summary>
  ''' Uses the same five file names as GetXMLTemplatesName, but places them under AppDataFolder.
  ''' SaveXMLTemplates logs its own errors, so one failed save does not stop the others.
  ''' </summary>
  Public Sub SaveXMLTemplatesALL()
    SaveXMLTemplates(DocEngine.oDSTemplatesCalendar, AppDataFolder & "CalendarTemplates.xml")
    SaveXMLTemplates(DocEngine.oDSTemplatesActivities, AppDataFolder & "ActivityTemplates.xml")
    SaveXMLTemplates(DocEngine.oDSTemplatesEmail, AppDataFolder & "EmailTemplates.xml")
    SaveXMLTemplates(DocEngine.oDSTemplatesOpportunities, AppDataFolder & "OpportunityTemplates.xml")
    SaveXMLTemplates(DocEngine.oDSTemplatesCustomViews, AppDataFolder & "CustomViewTemplates.xml")
  End Sub

  Public Sub LoadXMLTemplates(ByVal dsTemplate As DataSet, ByVal FileName As String, ByVal InstallerTemplateFolder As String, ByVal UserTemplateFolder As String)
    Try
      ' Old rows are cleared first so ReadXml does not add the file's rows to those already
      ' loaded.
      If Not dsTemplate.Tables("EmailTemplates") Is Nothing Then dsTemplate.Tables("EmailTemplates").Rows.Clear()
      Dim ResetTemplates As Boolean = False

      If File.Exists(FileName) Then
        Try
          dsTemplate.ReadXml(FileName)
          ' An existing file with no rows also triggers a rebuild. A file without an
          ' EmailTemplates table throws here and leads to the repair prompt.
          If dsTemplate.Tables("EmailTemplates").Rows.Count = 0 Then ResetTemplates = True
        Catch ex As Exception
          Dim aRspReply = MessageBox.Show("The file is corrupted: " & FileName & vbCr & vbCr & " Do you want to repair it? ", _
                 "Corrupted File", _
                          MessageBoxButtons.YesNo, _
                          MessageBoxIcon.Hand)
          ' On No the file is left in place and is not rewritten.
          If aRspReply = Windows.Forms.DialogResult.Yes Then
            File.Delete(FileName)
            ResetTemplates = True
          Else
            Exit Sub
          End If
        End Try

      Else
        ResetTemplates = True
      End If

      If ResetTemplates Then
        Dim dteTemplates As New DataTable("EmailTemplates")
        CreateDefaultTableFromTemplates(dteTemplates, InstallerTemplateFolder, UserTemplateFolder)
        ' Clearing the tables drops everything the DataSet held, and the rebuilt table becomes its
        ' only content.
        dsTemplate.Tables.Clear()
        dsTemplate.Tables.Add(dteTemplates)
        SaveXMLTemplates(dsTemplate, FileName)
      End If
      ' Writing with schema and then reading back leaves the in-memory rows matching the file
      ' exactly.
      dsTemplate.WriteXml(FileName, XmlWriteMode.WriteSchema)
      If Not dsTemplate.Tables("EmailTemplates") Is Nothing Then dsTemplate.Tables("EmailTemplates").Rows.Clear()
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

  ''' <summary>
  ''' Builds the default template list with one row per file found in the user template folder. If
  ''' the installer folder is missing, the table gets its columns but no rows.
  ''' </summary>
  Public Sub CreateDefaultTableFromTemplates(ByVal tbl As DataTable, ByVal sTemplateFolder As String, ByVal sUserTemplateFolder As String)
    Dim guidColumn As DataColumn = tbl.Columns.Add("Guid", System.Type.GetType("System.Guid"))
    tbl.Columns.Add("EmailTemplateTitle", System.Type.GetType("System.String"))
    tbl.Columns.Add("EmailTemplateLocation", System.Type.GetType("System.String"))
    tbl.Columns.Add("EmailTemplateType", System.Type.GetType("System.String"))

    'NOTE: Get information from the templates folder and place in the templates.xml if it doesn't exist
    If FolderExists(sTemplateFolder) Then
      ' The copy happens only when the user folder does not exist yet, so files added to the
      ' installer folder later are not copied over.
      If Not FolderExists(sUserTemplateFolder) Then
        'NOTE: If there are no templates in the user directory then copy the templates from the local templates directory
        System.IO.Directory.CreateDirectory(sUserTemplateFolder)
        Try
          Dim dir As DirectoryInfo = New DirectoryInfo(sTemplateFolder)
          Dim finfo As FileInfo() = dir.GetFiles()
          Dim fileItem As FileInfo
          For Each fileItem In finfo
            ' Both folder arguments must end with a separator, because the paths are built by
            ' concatenation. Existing files are overwritten.
            File.Copy(sTemplateFolder & fileItem.Name, sUserTemplateFolder & fileItem.Name, True)
          Next
        Catch ex As Exception
          ' After a copy error the listing still runs, so it covers only the files that were
          ' actually copied.
          MessageBox.Show("Problem installing printing templates: " & ex.Message, AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
      End If


      ' Directory.GetFiles lists only the top level of the folder, so subfolders are not scanned.
      Dim templatefilenames() As String = System.IO.Directory.GetFiles(sUserTemplateFolder)
      Dim en As System.Collections.IEnumerator = templatefilenames.GetEnumerator()
      Dim PreviousTemplateName As String = String.Empty
      While en.MoveNext()
        Dim templateRow As DataRow = tbl.NewRow()
        templateRow("Guid") = Guid.NewGuid
        ' For "C:\T\Quote.docx" the title becomes "Quote.docx", the location is the full path and
        ' the type is "DOCX".
        templateRow("EmailTemplateTitle") = en.Current.Substring(en.Current.LastIndexof("\") + 1)
        templateRow("EmailTemplateLocation") = en.Current
        ' If the path contains no dot, LastIndexOf returns -1 and the whole path, upper-cased,
        ' becomes the type.
        templateRow("EmailTemplateType") = en.Current.Substring(en.Current.LastIndexof(".") + 1).ToUpper
        tbl.Rows.Add(templateRow)
        PreviousTemplateName = en.Current.Substring(en.Current.LastIndexof("\") + 1)
      End While
    End If
  End Sub
End Class
