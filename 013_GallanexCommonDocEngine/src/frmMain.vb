Imports System.Collections
Imports System.Windows.Forms
Imports TXTextControl
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects

''' <summary>
''' The document engine's editor (written: no folder holds it): a template or a document in the text control, with
''' the file commands FileHandler serves (open, save, save as, export, insert a file), the ACT! merge-field list
''' (hidden when HideActFields is True) and the ACT! table that Tables inserts. MergeDocuments opens it over a
''' template (ShowDialog(path, True)) or a document (ShowDialog(path, False)) or creates a new one (FileCreate).
''' </summary>
Public Class frmMain

    Private HostApplication As Act.UI.ActApplication
    Private HideActFields As Boolean
    Private TableName As String
    Private Preferences As PreferencesDataSet
    Private IsTemplate As Boolean
    Private FileHandler As New FileHandler
    Private _MyRecord As Act.Framework.Contacts.Contact
    Private _TemplateLoadSettings As TXTextControl.LoadSettings

    ''' <summary>
    ''' The load settings a template is opened with (MergeDocuments hands over its shared ones).
    ''' </summary>
    Public Property TemplateLoadSettings() As TXTextControl.LoadSettings
        Get
            Return _TemplateLoadSettings
        End Get
        Set(ByVal Value As TXTextControl.LoadSettings)
            _TemplateLoadSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' The record the merge fields are read from (Nothing where the editor has none).
    ''' </summary>
    Public ReadOnly Property MyRecord() As Act.Framework.Contacts.Contact
        Get
            Return _MyRecord
        End Get
    End Property

    Public Sub New(ByVal ACTAPP As Act.UI.ActApplication, ByVal HideActFields As Boolean, ByVal Contact As Act.Framework.Contacts.Contact, ByVal TableName As String)
        Me.New(ACTAPP, HideActFields, Contact, TableName, DocEngine.Preferences)
    End Sub

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HideActFields As Boolean, ByVal Contact As Act.Framework.Contacts.Contact, ByVal TableName As String, ByVal Preferences As PreferencesDataSet)

        ' This call is required by the designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HideActFields = HideActFields
        Me._MyRecord = Contact
        Me.TableName = TableName
        Me.Preferences = Preferences

        FileHandler.TextControl = TextControl1
        FileHandler.SubjectLineTextBox = txtSubjectLine

        ' The merge-field list, the field command and the ACT! table command go with the ACT! fields.
        SplitContainer1.Panel1Collapsed = HideActFields
        mnuInsertField.Visible = Not HideActFields
        mnuTable.Visible = Not HideActFields
        If Not HideActFields Then PopulateFields()

    End Sub

    Private Sub PopulateFields()
        Try
            lstFields.Items.Clear()
            lstFields.DisplayMember = "DisplayName"
            For Each oField As ObjectMergeField In Contacts.GetContactMergeFields(HostApplication.ActFramework, False, False)
                lstFields.Items.Add(oField)
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmMain:PopulateFields")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a new empty document of the format at the path; it becomes the editor's document.
    ''' </summary>
    Public Sub FileCreate(ByVal DocumentNameAndPath As String, ByVal StreamType As TXTextControl.StreamType)
        TextControl1.ResetContents()
        FileHandler.DocumentFileName = DocumentNameAndPath
        FileHandler.DocumentStreamType = StreamType
        FileHandler.FileSave()
    End Sub

    ''' <summary>
    ''' Opens the file (a template where lTemplate is True, with TemplateLoadSettings) and shows the editor.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal DocumentNameAndPath As String, ByVal lTemplate As Boolean) As DialogResult
        IsTemplate = lTemplate
        FileHandler.DocumentFileName = DocumentNameAndPath
        If lTemplate Then
            FileHandler.FileOpenTemplate(TemplateLoadSettings)
        Else
            FileHandler.FileOpen()
        End If
        ShowTitle()
        Return ShowDialog()
    End Function

    Private Sub ShowTitle()
        Me.Text = IIf(IsTemplate, "Template Editor", "Document Editor") & " - " & System.IO.Path.GetFileName(FileHandler.DocumentFileName.Replace("\", "/"))
    End Sub

    ''' <summary>
    ''' Puts an ACT! merge field at the caret: the field's name in angle brackets, or, with lMergeValue, the record's
    ''' value of it. Its name ([ACTFIELD]TABLE.COLUMN) is what MergeDocuments merges.
    ''' </summary>
    Public Sub addField(ByVal Record As Act.Framework.Contacts.Contact, ByVal ColumnName As String, ByVal DisplayName As String, ByVal AliasName As String, ByVal TableName As String, ByVal lMergeValue As Boolean)
        Try
            Dim ACTField As New TXTextControl.TextField
            ACTField.Name = "[ACTFIELD]" & TableName & "." & ColumnName
            If lMergeValue AndAlso Record IsNot Nothing Then
                ACTField.Text = CStr(Record.Fields(TableName & "." & ColumnName, True) & "")
            Else
                ACTField.Text = "<" & DisplayName & ">"
            End If
            TextControl1.TextFields.Add(ACTField)
            FileHandler.DocumentDirty = True
        Catch ex As Exception
            LogError.Write(ex, "frmMain:addField")
        End Try
    End Sub

    Private Sub InsertSelectedFields()
        For Each oField As ObjectMergeField In lstFields.SelectedItems
            addField(MyRecord, oField.ColumnName, oField.DisplayName, oField.AliasName, oField.TableName, Not IsTemplate)
        Next
        TextControl1.Focus()
    End Sub

#Region "Menu"

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        FileHandler.DocumentFileName = ""
        FileHandler.FileOpen()
        ShowTitle()
    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
        FileHandler.FileSave()
        ShowTitle()
    End Sub

    Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click
        FileHandler.FileSaveAs(IsTemplate)
        ShowTitle()
    End Sub

    Private Sub mnuFileExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExport.Click
        FileHandler.Export()
    End Sub

    Private Sub mnuFileClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileClose.Click
        Me.Close()
    End Sub

    Private Sub mnuInsertFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsertFile.Click
        Try
            FileHandler.Insert()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Insert File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub mnuInsertField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsertField.Click
        InsertSelectedFields()
    End Sub

    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        InsertSelectedFields()
    End Sub

    ''' <summary>
    ''' Inserts the ACT! table of the fields selected in the list: a header row of their names and a row of their
    ''' merge fields. One table per ACT! table on a template.
    ''' </summary>
    Private Sub mnuTableInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableInsert.Click
        Try
            If lstFields.SelectedItems.Count = 0 Then
                MessageBox.Show("Select the fields of the table in the ACT! field list.", "Insert Table", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            Dim aColumns As New ArrayList
            For Each oField As ObjectMergeField In lstFields.SelectedItems
                Dim gCol As New Janus.Windows.GridEX.GridEXColumn(oField.ColumnName)
                gCol.Caption = oField.DisplayName
                gCol.Tag = oField
                aColumns.Add(gCol)
            Next
            Tables.InsertACTTableFromArray(Me, TextControl1, ACTData.ACTTableName.TBL_CONTACT, aColumns)
            FileHandler.DocumentDirty = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Insert Table", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    Private Sub TextControl1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl1.TextChanged
        FileHandler.DocumentDirty = True
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If FileHandler.DocumentDirty Then
            Select Case MessageBox.Show("Save changes to " & System.IO.Path.GetFileName(FileHandler.DocumentFileName.Replace("\", "/")) & "?", Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    FileHandler.FileSave()
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

End Class
