' A Windows Forms dialog that lets the user pick a merge field from an ACT! database and hand it
' to the add-in module for insertion. On load it makes sure an ACT framework session is logged on,
' then fills the table combo box. Each table choice, or a toggle of the column-name check box,
' rebuilds the field list. Every Populate_* method re-checks the session first, because the
' session can be replaced at any time through the login button. A double-click or the Add button
' passes the selected field, plus the My Record flag set while the list was built, to the add-in
' module.
Imports Gallanex.Common.Utilities.v4
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Classes

Public Class frmSelectFields

#Region " Class level Properties "

    ''' <summary>
    ''' Session shared by every method below; it starts logged off, and LoginToACTDatabase replaces
    ''' it with a new instance on each login.
    ''' </summary>
    Private ACTFM As New Act.Framework.ActFramework

    ''' <summary>
    ''' Must be assigned by the caller before a field is added, since both add handlers call
    ''' addField on it without a check.
    ''' </summary>
    Private _AddInModule As AddinModule

    ''' <summary>
    ''' Preference store that holds the last used user name and password values and the last chosen
    ''' database path.
    ''' </summary>
    Private Preferences As New PreferencesDataSet
    Private ContactFieldDescriptor As DBFieldDescriptor()
    ''' <summary>
    ''' True only while the field list was built from the "My Record" table; addField receives it so
    ''' it can tell those fields from ordinary contact fields.
    ''' </summary>
    Private _MyRecord As Boolean = False
#End Region

#Region " Form Properties "
    Public Property AddInModule() As AddinModule
        Get
            Return _AddInModule
        End Get
        Set(ByVal value As AddinModule)
            _AddInModule = value
        End Set
    End Property

    Public Property MyRecord() As Boolean
        Get
            Return _MyRecord
        End Get
        Set(ByVal value As Boolean)
            _MyRecord = value
        End Set
    End Property

#End Region

#Region " Form Level Methods "

    Private Sub frmSelectFields_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Info As New AssemblyInfo

        If Info.BetaRelease Then
            Me.lblCopyright.Text = Info.Copyright & " | " & String.Format("Build {0}", Info.FileVersion) & " | Beta "
        Else
            Me.lblCopyright.Text = Info.Copyright & " | " & String.Format("Build {0}", Info.FileVersion)
        End If

        ' Logging on comes first, because RefreshTablesList binds tables only when the session is
        ' logged on.
        UpdateACTFrameWork()

        RefreshTablesList()

    End Sub

    Private Sub RefreshTablesList()
        Try


            ' Unbinding first leaves the combo box empty when the session is not logged on,
            ' instead of showing tables from an earlier database.
            Me.cboTables.DataSource = Nothing

            If ACTFM.IsLoggedOn Then
                Me.cboTables.DataSource = CustomSubEntity.GetCustomTableMergeFields(ACTFM)
                Me.cboTables.DisplayMember = "Name"
                Me.cboTables.ValueMember = "Value"
            End If

        Catch ex As Exception
            LogError.Write(ex, "Verb:RefreshTablesList")
        End Try
    End Sub

    Private Sub RefreshFieldList()
        ' Reset before the Select so that only the "My Record" branch leaves it True.
        MyRecord = False
        Me.listBoxFields.DataSource = Nothing
        Me.listBoxFields.Items.Clear()

        Select Case cboTables.Text

            Case "Activity"
                Populate_ActivityFields()

            Case "Association"
                Populate_AssociationFields()

            Case "Contact"
                Populate_ContactFields()

            Case "Company"
                Populate_CompanyFields()

            Case "Document"
                Populate_DocumentFields()

            Case "Group"
                Populate_GroupFields()

            Case "History"
                Populate_HistoryFields()

            Case "Note"
                Populate_NoteFields()

            Case "Opportunity"
                Populate_OpportunityFields()

            Case "My Record"
                MyRecord = True
                Populate_MyRecordFields()

            ' Any table name not listed above falls back to contact fields, including empty text
            ' when no tables are bound. Custom tables are recognised by prefix: "Custom-Projects"
            ' has length 15 and starts with "Custom-", so its bound Value goes to
            ' Populate_CustomFields. A bare "Custom-" has length 7 and gets contact fields.
            Case Else
                ' added to handle custom fields...
                If cboTables.Text.Length > 7 Then
                    If cboTables.Text.Substring(0, 7) = "Custom-" Then
                        Populate_CustomFields(cboTables.SelectedValue)
                    Else
                        Populate_ContactFields()
                    End If
                Else
                    Populate_ContactFields()
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Works out a database path and credentials, first from the argument, then from preferences
    ''' and the registry, then from a file dialog. It tries a silent logon and falls back to an
    ''' interactive login form. txtdbName shows the file name once a logon succeeds.
    ''' </summary>
    Private Function LoginToACTDatabase(ByVal LastPadFile As String) As Boolean

        ' The old session is logged off before being discarded, so that no logged-on instance is
        ' left behind.
        If ACTFM IsNot Nothing AndAlso ACTFM.IsLoggedOn Then ACTFM.LogOff()
        ACTFM = New Act.Framework.ActFramework
        ' Stored credential values go through Pw only when non-empty, so a missing preference
        ' stays String.Empty.
        Dim LastUser As String = Preferences.GetValue("Lastusr")
        Dim LastPass As String = Preferences.GetValue("Lastpw")

        If LastUser <> String.Empty Then LastUser = Pw.Decrypt(LastUser)
        If LastPass <> String.Empty Then LastPass = Pw.Decrypt(LastPass)

        Try

            ' The registry is read only when no path was passed in, so the login button's chosen
            ' file always wins. The user name from the registry is used only when preferences had
            ' none.
            If LastPadFile = String.Empty Then
                LastPadFile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastDBFileused", "")
                If LastUser = String.Empty Then LastUser = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastUser", "")
            End If


        Catch ex As Exception

        End Try

        ' A missing registry key makes GetValue return Nothing. File.Exists returns False for that
        ' as well as for a stale path, so both end up as String.Empty and lead to the prompt
        ' below.
        If Not IO.File.Exists(LastPadFile) Then
            LastPadFile = String.Empty
        End If

        If LastPadFile = String.Empty Then
            MessageBox.Show("ACT! is not open at this time. Please locate your ACT! .PAD file on the next window.", "ACT! Database Location", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Dim FD As New OpenFileDialog
            With FD
                .Title = "Open: ACT! Database"
                .AddExtension = False
                .Filter = "ACT Database Files|*.pad|All Files| *.*"
                ' If the dialog is cancelled the path stays empty. The silent logon below can then
                ' fail, and the interactive login is skipped because the file does not exist.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    LastPadFile = .FileName
                    Preferences.SetValue("LastPadFile", LastPadFile)
                End If
            End With
        End If

        If LastUser <> String.Empty Then
            Try
                ' The silent logon uses the stored credentials. Any failure just blanks the
                ' database name and leaves the interactive login below to run.
                ACTFM.LogOn(LastPadFile, LastUser, LastPass)
                ' For example "C:\Data\Sales.pad": LastIndexOf gives 7, so Substring(8) gives
                ' "Sales.pad". With no backslash LastIndexOf gives -1, and the whole string is
                ' kept.
                Me.txtdbName.Text = LastPadFile.Substring(LastPadFile.LastIndexOf("\") + 1)
            Catch ex As Exception
                Me.txtdbName.Text = ""
            End Try
        End If

        If Not ACTFM.IsLoggedOn Then
            If IO.File.Exists(LastPadFile) Then
                ' The login form is pre-filled with the user name and the database path.
                Dim Login As New frmLogin
                Login.UsernameTextBox.Text = LastUser
                Login.lblPadFile.Text = LastPadFile

                If Login.ShowDialog = Windows.Forms.DialogResult.OK Then

                    Try
                        If ACTFM.IsLoggedOn Then ACTFM.LogOff()
                        ACTFM.LogOn(LastPadFile, Login.UsernameTextBox.Text.Trim, Login.PasswordTextBox.Text.Trim)
                        ' The new credentials are saved only after LogOn returns; when it throws,
                        ' the catch runs and the earlier preferences are kept.
                        Preferences.SetValue("Lastusr", Pw.Encrypt(Login.UsernameTextBox.Text.Trim))
                        Preferences.SetValue("Lastpw", Pw.Encrypt(Login.PasswordTextBox.Text.Trim))
                        Me.txtdbName.Text = LastPadFile.Substring(LastPadFile.LastIndexOf("\") + 1)
                    Catch ex As Exception
                        MessageBox.Show("Could not log into that database. Reason: " & ex.Message & vbCr & vbCr & "Please make sure it has been updated by opening it in ACT!", "ACT!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try

                End If

            End If
        End If
    End Function

    ''' <summary>
    ''' Prompts for a login only when there is no logged-on session, so the Populate_* methods can
    ''' call it every time without asking the user again.
    ''' </summary>
    Private Sub UpdateACTFrameWork()
        If ACTFM Is Nothing Then
            LoginToACTDatabase(String.Empty)
        Else
            If Not ACTFM.IsLoggedOn Then
                LoginToACTDatabase(String.Empty)
            End If
        End If

    End Sub

    Sub Populate_ActivityFields()
        Try

            UpdateACTFrameWork()

            ' Each Populate_* method clears DataSource before rebinding. The list shows the item's
            ' Name and exposes its Value, and errors are logged rather than shown.
            Me.listBoxFields.DataSource = Nothing

            Me.listBoxFields.DataSource = Activities.GetActivityMergeFields(ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"


        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_ActivityFields")
        End Try

    End Sub

    Sub Populate_AssociationFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            ' The check box state goes to the merge field getter, so toggling it requires a
            ' rebuild of the list. That is why its CheckedChanged handler calls RefreshFieldList.
            Me.listBoxFields.DataSource = Associations.GetAssociationMergeFields(Me.chbShowColumnNames.Checked, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_AssociationFields")
        End Try
    End Sub

    Sub Populate_CompanyFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            Me.listBoxFields.DataSource = Companies.GetCompanyMergeFields(Me.chbShowColumnNames.Checked, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_CompanyFields")
        End Try
    End Sub

    Sub Populate_MyRecordFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            ' Same getter as Populate_ContactFields, with the second argument True in place of
            ' False.
            Me.listBoxFields.DataSource = Contacts.GetContactMergeFields(Me.chbShowColumnNames.Checked, True, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_MyRecordFields")
        End Try

    End Sub

    Sub Populate_ContactFields()
        Try


            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            Me.listBoxFields.DataSource = Contacts.GetContactMergeFields(Me.chbShowColumnNames.Checked, False, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_ContactFields")
        End Try
    End Sub

    Sub Populate_DocumentFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            Me.listBoxFields.DataSource = Documents.GetDocumentMergeFields(Me.chbShowColumnNames.Checked, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_DocumentFields")
        End Try

    End Sub

    Sub Populate_GroupFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing


            Me.listBoxFields.DataSource = Groups.GetGroupMergeFields(Me.chbShowColumnNames.Checked, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_GroupFields")
        End Try
    End Sub

    Sub Populate_HistoryFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            Me.listBoxFields.DataSource = Histories.GetHistoryMergeFields(Me.chbShowColumnNames.Checked, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_HistoryFields")
        End Try
    End Sub

    Sub Populate_NoteFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            Me.listBoxFields.DataSource = Notes.GetNotesMergeFields(Me.chbShowColumnNames.Checked, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_NoteFields")
        End Try
    End Sub

    Sub Populate_LineItemsFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            Me.listBoxFields.DataSource = Opportunities.GetOpportunityLineItemsMergeFields(Me.chbShowColumnNames.Checked, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
        End Try

    End Sub

    Sub Populate_OpportunityFields()
        Try

            UpdateACTFrameWork()

            Me.listBoxFields.DataSource = Nothing

            Me.listBoxFields.DataSource = Opportunities.GetOpportunityMergeFields(Me.chbShowColumnNames.Checked, ACTFM)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
        End Try
    End Sub

    ''' <summary>
    ''' sEntityname is the combo box's SelectedValue for a "Custom-" table, as sent from
    ''' RefreshFieldList.
    ''' </summary>
    Sub Populate_CustomFields(ByVal sEntityname As String)
        Try

            Try

                UpdateACTFrameWork()

                Me.listBoxFields.DataSource = Nothing

                Me.listBoxFields.DataSource = CustomSubEntity.GetCustomMergeFields(Me.chbShowColumnNames.Checked, sEntityname, ACTFM)
                Me.listBoxFields.DisplayMember = "Name"
                Me.listBoxFields.ValueMember = "Value"

            Catch ex As Exception
                LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
            End Try

        Catch ex As Exception
            LogError.Write(ex, "Verb:Populate_CustomFields")
        End Try

    End Sub

#End Region

#Region " Button Control "

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Dim FD As New OpenFileDialog
        With FD
            .Title = "Open: ACT! Database"
            .AddExtension = False
            .Filter = "ACT Database Files|*.pad|All Files| *.*"
            ' Only a confirmed choice does anything. The path is saved, used for a fresh logon,
            ' and then both lists are rebuilt so they match the new database.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Preferences.SetValue("LastPadFile", .FileName)
                LoginToACTDatabase(.FileName)

                RefreshTablesList()
                RefreshFieldList()
            End If

        End With
    End Sub

#End Region

#Region "listBoxFields"

    ''' <summary>
    ''' Any change of table rebuilds the field list and resets the My Record flag.
    ''' </summary>
    Private Sub cboTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTables.SelectedIndexChanged
        RefreshFieldList()
    End Sub

#End Region

#Region " btnAddField.Click"

    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        If listBoxFields.SelectedItem Is Nothing Then
            Exit Sub
        Else
            ' Items bound by the Populate_* methods are expected to be ObjectMergeField instances.
            ' Their column, display and table names, together with the label check box, are passed
            ' on unchanged.
            With DirectCast(listBoxFields.SelectedItem, Objects.ObjectMergeField)

                AddInModule.addField(MyRecord, .ColumnName, .DisplayName, .TableName, Me.chbAddLabels.Checked)
            End With
        End If
    End Sub

#End Region

#Region " listBoxFields.SelectedIndexChanged "

    ''' <summary>
    ''' Despite its name, this handler is attached to DoubleClick. A double-click adds the selected
    ''' field just as the Add button does.
    ''' </summary>
    Private Sub listBoxFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles listBoxFields.DoubleClick
        If listBoxFields.SelectedItem Is Nothing Then
            Exit Sub
        Else
            With DirectCast(listBoxFields.SelectedItem, Objects.ObjectMergeField)
                AddInModule.addField(MyRecord, .ColumnName, .DisplayName, .TableName, Me.chbAddLabels.Checked)

            End With
        End If

    End Sub

    Private Sub chbShowColumnNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbShowColumnNames.CheckedChanged
        RefreshFieldList()
    End Sub

#End Region

#Region "btnClose_Click"

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region
End Class
