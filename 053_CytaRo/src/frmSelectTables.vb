' Lets the user pick an ACT! table and insert one of its merge fields through the add-in module.
' On load the form shows build information, makes sure the shared framework session is logged on,
' and fills the table combo with child tables. Choosing a table or toggling the column-name
' checkbox rebuilds the field list through RefreshFieldList, which sends each table to a Populate_
' method. Every Populate_ method first calls UpdateACTFrameWork, which may run the full login
' flow. AddInModule must be assigned before a field is added, because both add handlers call
' through it.
Imports Act.Framework
Imports Gallanex.Common.Classes
Public Class frmSelectTables
  ''' <summary>
  ''' Shared session for every query on the form; LoginToACTDatabase replaces it with a new instance
  ''' on each login.
  ''' </summary>
  Private ACTFM As ActFramework = New Act.Framework.ActFramework()
  Private _AddInModule As AddinModule
  ''' <summary>
  ''' Holds the last user name, password and pad file path between logins.
  ''' </summary>
  Private Preferences As New PreferencesDataSet
  Private ContactFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor()
  ''' <summary>
  ''' Passed to addFieldChild with each added field; RefreshFieldList resets it to False whenever
  ''' the field list is rebuilt.
  ''' </summary>
  Private _MyRecord As Boolean = False
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub


#Region " Properties "
  Public Property AddInModule() As AddinModule
    Get
      Return _AddInModule
    End Get
    Set(ByVal Value As AddinModule)
      _AddInModule = Value
    End Set
  End Property

  Public Property MyRecord() As Boolean
    Get
      Return _MyRecord
    End Get
    Set(ByVal Value As Boolean)
      _MyRecord = Value
    End Set
  End Property
#End Region

#Region " Form Events "
  ''' <summary>
  ''' Login must come before RefreshTablesList, because the table list is only filled when the
  ''' session is logged on.
  ''' </summary>
  Private Sub frmSelectFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim objAssembly As New AssemblyInfo
    If objAssembly.BetaRelease Then
      lblCopyright.Text = objAssembly.Copyright & " | " & String.Format("Build {0}", objAssembly.FileVersion) & " | Beta "
    Else
      lblCopyright.Text = objAssembly.Copyright & " | " & String.Format("Build {0}", objAssembly.FileVersion)
    End If

    UpdateACTFrameWork()
    RefreshTablesList()
  End Sub

  ''' <summary>
  ''' DataSource is cleared first, so a logged-off session or a failed query leaves the combo empty
  ''' instead of showing tables from an earlier database.
  ''' </summary>
  Private Sub RefreshTablesList()
    Try
      cboTables.DataSource = Nothing
      If ACTFM.IsLoggedOn Then
        ' Each item shows its Name member and exposes its Value member; RefreshFieldList reads
        ' that value as the entity name for custom tables.
        cboTables.DataSource = CustomSubEntity.GetChildTableMergeFields(ACTFM)
        cboTables.DisplayMember = "Name"
        cboTables.ValueMember = "Value"
      End If

    Catch objException As Exception
      LogError.Write(objException, "Verb:RefreshTablesList")
    End Try
  End Sub

  Private Sub RefreshFieldList()
    MyRecord = False
    listBoxFields.DataSource = Nothing
    listBoxFields.Items.Clear()
    ' The displayed name picks the branch, so only the exact texts "Activity" and "Opportunity"
    ' reach the built-in lists.
    Dim sSelectedTableName As String = cboTables.Text
    Select Case sSelectedTableName

      Case "Activity"
        Populate_ActivityFields()

      Case "Opportunity"
        Populate_OpportunityFields()

      ' SelectedValue is a String when the ValueMember binding resolves; otherwise the item's
      ' value member is read late-bound. When nothing is selected the field list stays empty.
      Case Else
        If TypeOf cboTables.SelectedValue Is String Then
          Populate_CustomFields(CType(cboTables.SelectedValue, String))
        ElseIf cboTables.SelectedValue IsNot Nothing Then
          Populate_CustomFields(cboTables.SelectedValue.value)
        End If
    End Select
  End Sub
#End Region


#Region " Form Events "
  ''' <summary>
  ''' Logs off any open session, then tries stored credentials silently and falls back to the login
  ''' dialog. An empty path means "use the last database", taken from the registry.
  ''' </summary>
  Private Function LoginToACTDatabase(ByVal LastPadFile As String) As Boolean
    If ACTFM IsNot Nothing AndAlso ACTFM.IsLoggedOn Then
      ACTFM.LogOff()
    End If
    ' A fresh instance keeps no state from the previous session.
    ACTFM = New Act.Framework.ActFramework()

    Dim sUsername As String = Preferences.GetValue("Lastusr")
    Dim sPassword As String = Preferences.GetValue("Lastpw")
    ' Stored values go through Pw.Decrypt only when they are non-empty, so a first run keeps empty
    ' strings.
    If sUsername <> String.Empty Then
      sUsername = Pw.Decrypt(sUsername)
    End If
    If sPassword <> String.Empty Then
      sPassword = Pw.Decrypt(sPassword)
    End If
    Try
      ' The registry is read only when the caller gave no path. Read errors are swallowed and
      ' leave the path and user as they were.
      If LastPadFile = String.Empty Then
        LastPadFile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastDBFileused", "")
        If sUsername = String.Empty Then
          sUsername = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastUser", "")
        End If

      End If
    Catch objException As System.Exception

    End Try


    ' A missing file is treated like no path, so the user is asked to locate one.
    If System.IO.File.Exists(LastPadFile) = False Then
      LastPadFile = String.Empty
    End If
    If LastPadFile = String.Empty Then
      MessageBox.Show("ACT! is not open at this time. Please locate your ACT! .PAD file on the next window.", "ACT! Database Location", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Dim ofd As OpenFileDialog = New OpenFileDialog
      ofd.Title = "Open: ACT! Database"
      ofd.AddExtension = False
      ofd.Filter = "ACT Database Files|*.pad|All Files| *.*"
      ' If the dialog is cancelled the path stays empty. A stored-credential LogOn then fails
      ' inside its Try, and File.Exists("") is False, so the method ends without a session or a
      ' login dialog.
      If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
        LastPadFile = ofd.FileName
        Preferences.SetValue("LastPadFile", LastPadFile)
      End If
    End If
    ' Silent attempt with the stored credentials. If it fails, the database label is blanked and
    ' control falls through to the interactive dialog.
    If sUsername <> String.Empty Then
      Try
        ACTFM.LogOn(LastPadFile, sUsername, sPassword)
        ' Keeps the text after the last backslash: "C:\Data\Sales.pad" gives "Sales.pad". A path
        ' with no backslash gives -1 + 1 = 0, so the full string is shown.
        txtdbName.Text = LastPadFile.Substring(LastPadFile.LastIndexOf("\") + 1)
      Catch objException As System.Exception
        txtdbName.Text = ""
      End Try

    End If


    ' The login dialog is offered only for a pad file that exists, with the known user name filled
    ' in.
    If Not ACTFM.IsLoggedOn Then
      If System.IO.File.Exists(LastPadFile) Then
        Dim aLogin As New frmLogin()

        aLogin.UsernameTextBox.Text = sUsername
        aLogin.lblPadFile.Text = LastPadFile
        If aLogin.ShowDialog = Windows.Forms.DialogResult.OK Then
          Try
            If ACTFM.IsLoggedOn Then
              ACTFM.LogOff()
            End If
            ' Credentials are trimmed for the logon and stored trimmed. They are saved only when
            ' LogOn does not throw.
            ACTFM.LogOn(LastPadFile, aLogin.UsernameTextBox.Text.Trim(), aLogin.PasswordTextBox.Text.Trim())
            Preferences.SetValue("Lastusr", Pw.Encrypt(aLogin.UsernameTextBox.Text.Trim()))
            Preferences.SetValue("Lastpw", Pw.Encrypt(aLogin.PasswordTextBox.Text.Trim()))
            txtdbName.Text = LastPadFile.Substring(LastPadFile.LastIndexOf("\") + 1)
          Catch objException As System.Exception
            ' A failed logon leaves the session logged off, so later Populate_ calls will run the
            ' login flow again.
            MessageBox.Show("Could not log into that database. Reason: " & objException.Message & _
                            "" & ControlChars.Cr & ControlChars.Cr & "Please make sure it has been updated by opening it in ACT!", "ACT!", MessageBoxButtons.OK, MessageBoxIcon.Information)
          End Try
        End If
      End If
    End If
  End Function

  ''' <summary>
  ''' Runs the login flow only when there is no session or it is logged off, so an active session is
  ''' reused without prompting.
  ''' </summary>
  Private Sub UpdateACTFrameWork()
    If ACTFM Is Nothing Then
      LoginToACTDatabase(String.Empty)
    ElseIf Not ACTFM.IsLoggedOn Then
      LoginToACTDatabase(String.Empty)
    End If

  End Sub

  ''' <summary>
  ''' All Populate_ methods follow one pattern: ensure a session, clear the binding, bind the
  ''' merge-field list with Name shown and Value kept, and log any exception, which leaves the list
  ''' empty.
  ''' </summary>
  Public Sub Populate_ActivityFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Activities.GetActivityMergeFields(ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_ActivityFields")
    End Try
  End Sub
  Public Sub Populate_AssociationFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      ' The column-name checkbox is passed to the field query, which is why toggling it must
      ' rebuild the list.
      listBoxFields.DataSource = Associations.GetAssociationMergeFields(chbShowColumnNames.Checked, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_AssociationFields")
    End Try
  End Sub
  Public Sub Populate_CompanyFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Gallanex.Common.Classes.Companies.GetCompanyMergeFields(chbShowColumnNames.Checked, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_CompanyFields")
    End Try
  End Sub
  Public Sub Populate_MyRecordFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      ' The True flag here and the False flag in Populate_ContactFields are the only difference
      ' between the My Record and contact field lists.
      listBoxFields.DataSource = Gallanex.Common.Classes.Contacts.GetContactMergeFields(chbShowColumnNames.Checked, True, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_MyRecordFields")
    End Try
  End Sub
  Public Sub Populate_ContactFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Gallanex.Common.Classes.Contacts.GetContactMergeFields(chbShowColumnNames.Checked, False, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_ContactFields")
    End Try
  End Sub
  Public Sub Populate_DocumentFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Gallanex.Common.Classes.Documents.GetDocumentMergeFields(chbShowColumnNames.Checked, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_DocumentFields")
    End Try
  End Sub
  Public Sub Populate_GroupFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Gallanex.Common.Classes.Groups.GetGroupMergeFields(chbShowColumnNames.Checked, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_GroupFields")
    End Try
  End Sub
  Public Sub Populate_HistoryFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Histories.GetHistoryMergeFields(chbShowColumnNames.Checked, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_HistoryFields")
    End Try
  End Sub
  Public Sub Populate_NoteFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Notes.GetNotesMergeFields(chbShowColumnNames.Checked, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_NoteFields")
    End Try
  End Sub
  Public Sub Populate_LineItemsFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Gallanex.Common.Classes.Opportunities.GetOpportunityLineItemsMergeFields(chbShowColumnNames.Checked, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_LineItemsFields")
    End Try
  End Sub
  Public Sub Populate_OpportunityFields()
    Try
      UpdateACTFrameWork()
      listBoxFields.DataSource = Nothing
      listBoxFields.DataSource = Gallanex.Common.Classes.Opportunities.GetOpportunityMergeFields(chbShowColumnNames.Checked, ACTFM)
      listBoxFields.DisplayMember = "Name"
      listBoxFields.ValueMember = "Value"
    Catch objException As Exception
      LogError.Write(objException, "CytaRo:Populate_LineItemsFields")
    End Try
  End Sub
  ''' <summary>
  ''' sEntityname comes from the selected combo item's value. The inner handler logs failures from
  ''' the query, and the outer one logs anything else.
  ''' </summary>
  Public Sub Populate_CustomFields(ByVal sEntityname As String)
    Try
      Try
        UpdateACTFrameWork()
        listBoxFields.DataSource = Nothing
        listBoxFields.DataSource = CustomSubEntity.GetCustomMergeFields(chbShowColumnNames.Checked, sEntityname, ACTFM)
        listBoxFields.DisplayMember = "Name"
        listBoxFields.ValueMember = "Value"
      Catch objException As Exception
        LogError.Write(objException, "CytaRo:Populate_LineItemsFields")
      End Try
    Catch objException As Exception
      LogError.Write(objException, "Verb:Populate_CustomFields")
    End Try
  End Sub
  ''' <summary>
  ''' The chosen path is saved before the login is attempted, so it is stored even if the login
  ''' fails. Tables are refreshed before fields because RefreshFieldList reads the combo selection.
  ''' </summary>
  Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
    Dim ofd As OpenFileDialog = New OpenFileDialog
    ofd.Title = "Open: ACT! Database"
    ofd.AddExtension = False
    ofd.Filter = "ACT Database Files|*.pad|All Files| *.*"
    If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
      Preferences.SetValue("LastPadFile", ofd.FileName)
      Call LoginToACTDatabase(ofd.FileName)
      RefreshTablesList()
      RefreshFieldList()
    End If
  End Sub
  ''' <summary>
  ''' Each new table selection rebuilds the field list and resets MyRecord.
  ''' </summary>
  Private Sub cboTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTables.SelectedIndexChanged
    RefreshFieldList()
  End Sub
  ''' <summary>
  ''' The selected item is cast to ObjectMergeField, and its column, display and table names go to
  ''' the add-in together with MyRecord and the add-labels option.
  ''' </summary>
  Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
    If (Not listBoxFields.SelectedItem Is Nothing) Then
      Call AddInModule.addFieldChild(MyRecord, DirectCast(listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, DirectCast(listBoxFields.SelectedItem, Objects.ObjectMergeField).DisplayName, DirectCast(listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName, chbAddLabels.Checked)
    End If
  End Sub
  ''' <summary>
  ''' Despite its name, this handler runs on double-click and adds the field the same way as the Add
  ''' button.
  ''' </summary>
  Private Sub listBoxFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBoxFields.DoubleClick
    If (Not listBoxFields.SelectedItem Is Nothing) Then
      Call AddInModule.addFieldChild(MyRecord, DirectCast(listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, DirectCast(listBoxFields.SelectedItem, Objects.ObjectMergeField).DisplayName, DirectCast(listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName, chbAddLabels.Checked)
    End If
  End Sub

  ''' <summary>
  ''' The field queries take the checkbox value as an argument, so the current list is rebuilt to
  ''' match the new setting.
  ''' </summary>
  Private Sub chbShowColumnNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbShowColumnNames.CheckedChanged
    RefreshFieldList()
  End Sub

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub

#End Region

End Class
