' Builds the list of records a document is merged against, then creates the document from a
' template. xxxPopulateAttachedList fills the checked list box from the current tab, the host
' table or the entity, and ticks the matching attach option. btnCreate_Click saves the dialog's
' options to PreferencesEntity and finds one contact, company, group and opportunity from the
' activity, opportunity, entity or current records. It then lets the list box override them before
' calling Document.EntityCreateFromTemplate. PrintDocument runs the same path without a click. The
' list should be filled before creating, because the single-document path reads its first item
' when nothing is highlighted.
#Region " Imports "

Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework


Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Text
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.DocumentManager
Imports Gallanex.Common.Classes.ACTData

Imports Act.Framework.Activities
#End Region
Partial Class frmDialogPrintEntity
    Inherits FormGallanex
#Region "   xxxPopulateAttachedList"
    ''' <summary>
    ''' Rebuilds ListBoxContacts with every record already checked and sets cboEntityType's text to
    ''' the kind of record listed. Any exception is logged under the name PopulateAttachedList, and
    ''' the list keeps whatever was added before the failure.
    ''' </summary>
    Private Sub xxxPopulateAttachedList()

        Try

            ' Clearing first means repeated calls replace the entries rather than add duplicates.
            Me.ListBoxContacts.Items.Clear()
            ' Tab view lists the sub-entity's records for the active tab. Any other view uses
            ' either the host table's current record or the entity's first collection that is not
            ' Nothing.
            Select Case Me.EntityViewMode
                Case GallanexEnumorators.EntityViewMode.TabView
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Companies
                            ' Me.Entity must be a CustomSubEntity here; otherwise the cast throws,
                            ' the catch logs it and the list stays empty.
                            For Each Company As Company In CType(Me.Entity, CustomSubEntity).GetCompanies
                                Me.ListBoxContacts.Items.Add(Company, True)
                            Next
                            Me.cboEntityType.Text = "Companies"

                            ' Only the attach option matching the tab is ticked, so attachments
                            ' default to the same kind of record that is listed.
                            Me.chkAttachContacts.Checked = False
                            Me.chkAttachGroups.Checked = False
                            Me.chkAttachCompanies.Checked = True
                            Me.chkAttachOpportunities.Checked = False

                        Case GallanexEnumorators.EntityTabMode.Contacts
                            For Each Contact As Contact In CType(Me.Entity, CustomSubEntity).GetContacts
                                Me.ListBoxContacts.Items.Add(Contact, True)
                            Next
                            Me.cboEntityType.Text = "Contacts"
                            Me.chkAttachContacts.Checked = True
                            Me.chkAttachGroups.Checked = False
                            Me.chkAttachCompanies.Checked = False
                            Me.chkAttachOpportunities.Checked = False

                        Case GallanexEnumorators.EntityTabMode.Groups
                            For Each Group As Group In CType(Me.Entity, CustomSubEntity).GetGroups
                                Me.ListBoxContacts.Items.Add(Group, True)
                            Next
                            Me.cboEntityType.Text = "Groups"

                            Me.chkAttachContacts.Checked = False
                            Me.chkAttachGroups.Checked = True
                            Me.chkAttachCompanies.Checked = False
                            Me.chkAttachOpportunities.Checked = False

                        Case GallanexEnumorators.EntityTabMode.Opportunities
                            For Each Opportunity As Opportunity In CType(Me.Entity, CustomSubEntity).GetOpportunities
                                Me.ListBoxContacts.Items.Add(Opportunity, True)
                            Next
                            Me.cboEntityType.Text = "Opportunities"

                            Me.chkAttachContacts.Checked = False
                            Me.chkAttachGroups.Checked = False
                            Me.chkAttachCompanies.Checked = False
                            Me.chkAttachOpportunities.Checked = True

                        Case Else
                            ' An unrecognised tab mode leaves the list empty and the attach
                            ' checkboxes as they were.
                            Exit Sub
                    End Select

                Case Else
                    ' Without an entity, exactly one record is listed: the form's current record
                    ' for the host table.
                    If Me.Entity Is Nothing Then
                        Select Case Me.HostTableName
                            ' Each case also matches the literal number listed beside the enum
                            ' member, so a HostTableName holding that raw value still selects the
                            ' branch. A table name that matches no case adds nothing and leaves
                            ' the combo text unchanged.
                            Case GallanexEnumorators.ActTableNames.Contact, 0
                                Me.cboEntityType.Text = "Contacts"
                                Me.ListBoxContacts.Items.Add(Me.CurrentContact, True)
                            Case GallanexEnumorators.ActTableNames.Company, 3
                                Me.cboEntityType.Text = "Company"
                                Me.ListBoxContacts.Items.Add(Me.CurrentCompany, True)
                            Case GallanexEnumorators.ActTableNames.Group, 4
                                Me.cboEntityType.Text = "Group"
                                Me.ListBoxContacts.Items.Add(Me.CurrentGroup, True)
                            Case GallanexEnumorators.ActTableNames.Opportunity, 2
                                Me.cboEntityType.Text = "Opportunity"
                                Me.ListBoxContacts.Items.Add(Me.CurrentOpportunity, True)
                        End Select

                    Else
                        ' Collections are tried in the order contacts, companies, groups, and only
                        ' the first that is not Nothing is listed. An entity with both contacts
                        ' and companies therefore shows only contacts. An empty but non-Nothing
                        ' contacts collection still wins and leaves the list empty. Opportunities
                        ' are not considered in this branch.
                        If Not CType(Me.Entity, CustomSubEntity).GetContacts Is Nothing Then
                            For Each Contact As Contact In CType(Me.Entity, CustomSubEntity).GetContacts
                                Me.ListBoxContacts.Items.Add(Contact, True)
                            Next
                            Me.cboEntityType.Text = "Contacts"

                        ElseIf Not CType(Me.Entity, CustomSubEntity).GetCompanies Is Nothing Then
                            For Each Company As Company In CType(Me.Entity, CustomSubEntity).GetCompanies
                                Me.ListBoxContacts.Items.Add(Company, True)
                            Next
                            Me.cboEntityType.Text = "Companies"

                        ElseIf Not CType(Me.Entity, CustomSubEntity).GetGroups Is Nothing Then
                            For Each Group As Group In CType(Me.Entity, CustomSubEntity).GetGroups
                                Me.ListBoxContacts.Items.Add(Group, True)
                            Next
                            Me.cboEntityType.Text = "Groups"
                        Else
                            ' When none of the three collections is available the list stays empty
                            ' and the combo reads Unknown.
                            Me.cboEntityType.Text = "Unknown"
                        End If


                    End If

            End Select
        Catch ex As Exception
            LogError.Write(ex, "PopulateAttachedList")
        End Try

    End Sub
#End Region

    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListBoxContacts.ItemCheck
    End Sub

    ''' <summary>
    ''' Lets callers create the document without a click. btnCreate_Click does not use its sender or
    ''' event arguments, so passing Nothing for both does not change the result. The blank-name
    ''' warning and the closing of the form still happen exactly as for a click.
    ''' </summary>
    Public Sub PrintDocument()
        Try
            Call btnCreate_Click(Nothing, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "PrintDocument")
        End Try

    End Sub
    ''' <summary>
    ''' Saves the dialog's options, finds the records to merge and creates one document, or one per
    ''' checked item when chkUnique is set. The form closes only when every step succeeds; any
    ''' exception is logged and the dialog stays open.
    ''' </summary>
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click

        Try

            ' An empty name stops here before anything is saved, so the preferences keep their
            ' previous values.
            If Me.txtDocumentname.Text = String.Empty Then
                MessageBox.Show("Document name can not be blank.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtDocumentname.Focus()
                Exit Sub
            End If
            ' Flags are stored as the strings TRUE and FALSE. The single-document call further
            ' down reads AutoExpandLineItems back and treats anything other than exactly FALSE as
            ' true.
            PreferencesEntity.SetValue("Document.Entity.UniquePerContact", IIf(Me.chkUnique.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.Preview", IIf(Me.chkPreviewEmail.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.CreateHistory", IIf(Me.chkCreateHistory.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.Attach", IIf(Me.chkAttach.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.BeforeAttach", Me.cboBefore.SelectedValue)
            PreferencesEntity.SetValue("Document.Entity.AfterAttach", Me.cboAfter.SelectedValue)
            PreferencesEntity.SetValue("Document.Entity.CreateTypeDefault", Me.cboAfter.SelectedIndex)
            PreferencesEntity.SetValue("Document.Entity.AutoExpandLineItems", IIf(Me.chkAutoExpand.Checked, "TRUE", "FALSE"))

            PreferencesEntity.SetValue("Document.Entity.UseTheseSettingsForAllRows", IIf(Me.chkUseSettingForAllRows.Checked, "TRUE", "FALSE"))
            ' The key ends with the host table name, so each table remembers its own last document
            ' name.
            PreferencesEntity.SetValue("Document.Name.Child.MergCode." & Me.HostTableName.ToString, Me.txtDocumentname.Text)

            ' These locals share their names with form properties. Inside this method the bare
            ' names mean the locals, and Me. reaches the properties. Any local left as Nothing is
            ' passed on as Nothing.
            Dim selectedContact As Contact = Nothing
            Dim CurrentCompany As Company = Nothing
            Dim CurrentGroup As Group = Nothing
            Dim CurrentOpportunity As Opportunity = Nothing


            ' Records come from the first available source, in the order activity, opportunity,
            ' entity, then the form's current records. Each collection lookup sits in its own Try
            ' with an empty Catch, so a failure in one leaves that local unset without stopping
            ' the others.
            If Not Me.CurrentActivity Is Nothing Then
                ' For an activity the contact is the form's current contact, not the first
                ' attached one, though the attached contacts still go to AttachedContactList.
                selectedContact = Me.CurrentContact
                Me.AttachedContactList = Gallanex.Common.Classes.Activities.GetContacts(Me.HostFramework, Me.CurrentActivity, True, False)
                Try
                    If Not Me.CurrentActivity.GetCompanies Is Nothing Then
                        Me.AttachedCompanyList = Me.CurrentActivity.GetCompanies()
                        ' The first record of each collection becomes the current one; an empty
                        ' collection leaves the local as Nothing.
                        If Me.CurrentActivity.GetCompanies.Count > 0 Then CurrentCompany = Me.CurrentActivity.GetCompanies()(0)
                    End If

                Catch ex As Exception

                End Try

                Try
                    If Not Me.CurrentActivity.GetGroups Is Nothing Then
                        Me.AttachedGroupList = Me.CurrentActivity.GetGroups
                        If Me.CurrentActivity.GetGroups.Count > 0 Then CurrentGroup = CurrentActivity.GetGroups()(0)
                    End If

                Catch ex As Exception

                End Try

                Try
                    If Not Me.CurrentActivity.GetOpportunities Is Nothing Then
                        Me.AttachedOpportunityList = Me.CurrentActivity.GetOpportunities()
                        If Me.CurrentActivity.GetOpportunities().Count > 0 Then CurrentOpportunity = CurrentActivity.GetOpportunities()(0)
                    End If

                Catch ex As Exception

                End Try

            ElseIf Not Me.CurrentOpportunity Is Nothing Then

                ' The opportunity branch gathers only contacts, companies and groups;
                ' AttachedOpportunityList is not set here.
                Try
                    If Not Me.CurrentOpportunity.GetContacts Is Nothing Then
                        Me.AttachedContactList = Me.CurrentOpportunity.GetContacts()
                        If Me.CurrentOpportunity.GetContacts().Count > 0 Then selectedContact = Me.CurrentOpportunity.GetContacts()(0)
                    End If
                Catch ex As Exception

                End Try


                Try
                    If Not Me.CurrentOpportunity.GetCompanies Is Nothing Then
                        Me.AttachedCompanyList = Me.CurrentOpportunity.GetCompanies()
                        If Me.CurrentOpportunity.GetCompanies().Count > 0 Then CurrentCompany = Me.CurrentOpportunity.GetCompanies()(0)
                    End If
                Catch ex As Exception

                End Try


                Try
                    If Not Me.CurrentOpportunity.GetGroups Is Nothing Then
                        Me.AttachedGroupList = Me.CurrentOpportunity.GetGroups
                        If Me.CurrentOpportunity.GetGroups.Count > 0 Then CurrentGroup = Me.CurrentOpportunity.GetGroups()(0)
                    End If
                Catch ex As Exception

                End Try

            ElseIf Not Me.Entity Is Nothing Then
                Try


                    ' Every lookup casts Me.Entity to CustomSubEntity. If it is another type, the
                    ' cast throws, the empty Catch swallows it and the locals stay Nothing.
                    If Not CType(Me.Entity, CustomSubEntity).GetContacts Is Nothing Then
                        Me.AttachedContactList = CType(Me.Entity, CustomSubEntity).GetContacts
                        If CType(Me.Entity, CustomSubEntity).GetContacts.Count > 0 Then selectedContact = CType(Me.Entity, CustomSubEntity).GetContacts()(0)
                    End If


                Catch ex As Exception

                End Try

                Try


                    If Not CType(Me.Entity, CustomSubEntity).GetCompanies Is Nothing Then
                        Me.AttachedCompanyList = CType(Me.Entity, CustomSubEntity).GetCompanies
                        If CType(Me.Entity, CustomSubEntity).GetCompanies().Count > 0 Then CurrentCompany = CType(Me.Entity, CustomSubEntity).GetCompanies()(0)
                    End If
                Catch ex As Exception
                End Try


                Try

                    If Not CType(Me.Entity, CustomSubEntity).GetGroups Is Nothing Then
                        Me.AttachedGroupList = CType(Me.Entity, CustomSubEntity).GetGroups
                        If CType(Me.Entity, CustomSubEntity).GetGroups.Count > 0 Then CurrentGroup = CType(Me.Entity, CustomSubEntity).GetGroups()(0)
                    End If
                Catch ex As Exception
                End Try

                Try
                    If Not CType(Me.Entity, CustomSubEntity).GetOpportunities Is Nothing Then
                        Me.AttachedOpportunityList = CType(Me.Entity, CustomSubEntity).GetOpportunities
                        If CType(Me.Entity, CustomSubEntity).GetOpportunities().Count > 0 Then CurrentOpportunity = CType(Me.Entity, CustomSubEntity).GetOpportunities()(0)
                    End If
                Catch ex As Exception
                End Try
            Else
                ' With no activity, opportunity or entity, the form's current records are used
                ' directly.
                selectedContact = Me.CurrentContact
                CurrentCompany = Me.CurrentCompany
                CurrentGroup = Me.CurrentGroup
                CurrentOpportunity = Me.CurrentOpportunity
            End If

            ' Unique mode creates one document per checked item and adds a running counter to the
            ' name: a name of Quote with three checked items gives Quote1, Quote2 and Quote3. With
            ' nothing checked, the loop runs zero times and the form still closes without creating
            ' anything.
            If Me.chkUnique.Checked Then
                Dim i As Integer = 1
                ' Each checked item replaces only the local of its own type. The others keep their
                ' value from the previous iteration or from the lookups above, so a list of
                ' checked companies merges every company with the same contact, group and
                ' opportunity.
                For Each xxx As Object In Me.ListBoxContacts.CheckedItems
                    If TypeOf xxx Is Act.Framework.Contacts.Contact Then
                        selectedContact = CType(xxx, Act.Framework.Contacts.Contact)
                    ElseIf TypeOf xxx Is Act.Framework.Companies.Company Then
                        CurrentCompany = CType(xxx, Act.Framework.Companies.Company)
                    ElseIf TypeOf xxx Is Act.Framework.Groups.Group Then
                        CurrentGroup = CType(xxx, Act.Framework.Groups.Group)
                    ElseIf TypeOf xxx Is Act.Framework.Opportunities.Opportunity Then
                        CurrentOpportunity = CType(xxx, Act.Framework.Opportunities.Opportunity)
                    Else

                    End If

                    ' Here auto-expand comes straight from chkAutoExpand. The later argument Not
                    ' chkUnique.Checked is always False inside this branch.
                    Document.EntityCreateFromTemplate(Me.HostApplication,
                                                      Me.HostFramework,
                                                      Me.HostTableName,
                                                      Me.EntityDataRow,
                                                      Me.Entity,
                                                      Me.EntityManager,
                                                      Me.EntityParent,
                                                      Me.EntityParentManager,
                                                      Me.EntityListChild,
                                                      Me.EntityListChildManager,
                                                      selectedContact,
                                                      CurrentCompany,
                                                      CurrentGroup,
                                                      CurrentOpportunity,
                                                      Me.CurrentActivity,
                                                      Me.TemplateNameAndPath,
                                                      Me.txtDocumentname.Text & i.ToString,
                                                      CBool(Me.chkCreateHistory.CheckState),
                                                      Me.chkAttach.Checked,
                                                      Me.cboBefore.SelectedIndex,
                                                      Me.cboAfter.SelectedIndex,
                                                      Me.chkAutoExpand.Checked,
                                                      Not Me.chkUnique.Checked,
                                                      Me.chkAttachContacts.Checked,
                                                      Me.chkAttachGroups.Checked,
                                                      Me.chkAttachCompanies.Checked,
                                                      Me.chkAttachOpportunities.Checked, Me.PreferencesPrint, Me.chkPreviewEmail.Checked)


                    i += 1
                Next

            Else
                ' A single document is merged against the highlighted item, which need not be
                ' checked; with nothing highlighted it falls back to the first item. An empty list
                ' makes Items.Item(0) throw, which is logged and leaves the form open.
                If Not Me.ListBoxContacts.SelectedItem Is Nothing Then
                    If TypeOf Me.ListBoxContacts.SelectedItem Is Act.Framework.Contacts.Contact Then
                        selectedContact = CType(Me.ListBoxContacts.SelectedItem, Act.Framework.Contacts.Contact)
                    ElseIf TypeOf Me.ListBoxContacts.SelectedItem Is Act.Framework.Companies.Company Then
                        CurrentCompany = CType(Me.ListBoxContacts.SelectedItem, Act.Framework.Companies.Company)
                    ElseIf TypeOf Me.ListBoxContacts.SelectedItem Is Act.Framework.Groups.Group Then
                        CurrentGroup = CType(Me.ListBoxContacts.SelectedItem, Act.Framework.Groups.Group)
                    ElseIf TypeOf Me.ListBoxContacts.SelectedItem Is Act.Framework.Opportunities.Opportunity Then
                        CurrentOpportunity = CType(Me.ListBoxContacts.SelectedItem, Act.Framework.Opportunities.Opportunity)
                    Else

                    End If
                Else
                    If TypeOf Me.ListBoxContacts.Items.Item(0) Is Act.Framework.Contacts.Contact Then
                        selectedContact = CType(Me.ListBoxContacts.Items.Item(0), Act.Framework.Contacts.Contact)
                    ElseIf TypeOf Me.ListBoxContacts.Items.Item(0) Is Act.Framework.Companies.Company Then
                        CurrentCompany = CType(Me.ListBoxContacts.Items.Item(0), Act.Framework.Companies.Company)
                    ElseIf TypeOf Me.ListBoxContacts.Items.Item(0) Is Act.Framework.Groups.Group Then
                        CurrentGroup = CType(Me.ListBoxContacts.Items.Item(0), Act.Framework.Groups.Group)
                    ElseIf TypeOf Me.ListBoxContacts.Items.Item(0) Is Act.Framework.Opportunities.Opportunity Then
                        CurrentOpportunity = CType(Me.ListBoxContacts.Items.Item(0), Act.Framework.Opportunities.Opportunity)
                    Else

                    End If
                End If
                ' Auto-expand is read back from the preference written at the start of this
                ' method, so it matches chkAutoExpand. Not chkUnique.Checked is always True in
                ' this branch.
                Document.EntityCreateFromTemplate(Me.HostApplication,
                                                  Me.HostFramework,
                                                  Me.HostTableName,
                                                  Me.EntityDataRow,
                                                  Me.Entity,
                                                  Me.EntityManager,
                                                  Me.EntityParent,
                                                  Me.EntityParentManager,
                                                  Me.EntityListChild,
                                                  Me.EntityListChildManager,
                                                  selectedContact,
                                                  CurrentCompany,
                                                  CurrentGroup,
                                                  CurrentOpportunity,
                                                  Me.CurrentActivity,
                                                  Me.TemplateNameAndPath,
                                                  Me.txtDocumentname.Text,
                                                  CBool(Me.chkCreateHistory.CheckState),
                                                  Me.chkAttach.Checked,
                                                  Me.cboBefore.SelectedIndex,
                                                  Me.cboAfter.SelectedIndex,
                                                  IIf(MyBase.PreferencesEntity.GetValue("Document.Entity.AutoExpandLineItems") = "FALSE", False, True),
                                                  Not Me.chkUnique.Checked,
                                                  Me.chkAttachContacts.Checked,
                                                  Me.chkAttachGroups.Checked,
                                                  Me.chkAttachCompanies.Checked,
                                                  Me.chkAttachOpportunities.Checked, Me.PreferencesPrint, Me.chkPreviewEmail.Checked)


            End If


            ' Reached only after document creation returns without throwing.
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "btnCreate_Click")
        End Try

    End Sub



    ''' <summary>
    ''' The before and after actions and the four attach-type checkboxes can be used only while
    ''' attaching is on. Their checked states survive being disabled and are still passed to
    ''' document creation.
    ''' </summary>
    Private Sub chkAttach_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAttach.CheckedChanged
        Me.cboBefore.Enabled = Me.chkAttach.Checked
        Me.cboAfter.Enabled = Me.chkAttach.Checked
        Me.chkAttachContacts.Enabled = Me.chkAttach.Checked
        Me.chkAttachGroups.Enabled = Me.chkAttach.Checked
        Me.chkAttachCompanies.Enabled = Me.chkAttach.Checked
        Me.chkAttachOpportunities.Enabled = Me.chkAttach.Checked

    End Sub

    ''' <summary>
    ''' Lets the user choose or clear the template stored under Email.Template in PreferencesPrint,
    ''' and shows its name on the button.
    ''' </summary>
    Private Sub btnSelectEmailTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectEmailTemplate.Click

        ' When the after-action index is 5, the method only shows the message below and no
        ' template is chosen.
        If Me.cboAfter.SelectedIndex = 5 Then
            MessageBox.Show("Cannot open 'Windows Fax and Scan' directly. You need to click on the Windows START button and select 'Windows fax and Scan'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Cancel clears the stored template rather than leaving it unchanged; OK goes on to the
        ' file dialog.
        If MessageBox.Show("Click 'OK' to select a template on the next window." & vbCr & vbCr & "This template will be used to fill in the email 'body' " & vbCr & "or could be used as the 'signature' file." & vbCr & vbCr & "Click 'CANCEL' to clear the current template.", AssemblyInfo.Product, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then

            ' The workgroup templates folder is only the first starting point. After a pick, the
            ' chosen file's folder is remembered for the next opening.
            If Me.OpenFileDialog1.InitialDirectory = String.Empty Then
                Me.OpenFileDialog1.InitialDirectory = Me.HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If
            Me.OpenFileDialog1.FileName = Nothing

            ' The default word processor preference decides which template extension is offered
            ' first. Both filters also allow RTF, HTML, DOC and all files.
            Dim defaultWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            If defaultWP = "ACT! Word Processor" Or defaultWP = "ACT" Then
                Me.OpenFileDialog1.DefaultExt = "tpl"
                Me.OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            Else
                Me.OpenFileDialog1.DefaultExt = "adt"
                Me.OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If
            Me.OpenFileDialog1.Title = "Select template"
            ' Cancelling the file dialog leaves the stored template and the button text as they
            ' were.
            If Me.OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                Me.PreferencesPrint.SetValue("Email.Template", Me.OpenFileDialog1.FileName)
                Me.btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(Me.PreferencesPrint.GetValue("Email.Template"))
                ' Keeps everything up to the last backslash of the chosen path and adds a trailing
                ' backslash, so C:\T\a.adt becomes C:\T\.
                Me.OpenFileDialog1.InitialDirectory = Me.OpenFileDialog1.FileName.Substring(0, Me.OpenFileDialog1.FileName.LastIndexOf("\")) & "\"
            End If

        Else
            ' Stores an empty template; the button text is then rebuilt from that stored value,
            ' the same way as on the OK path.
            Me.PreferencesPrint.SetValue("Email.Template", "")
            Me.btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(Me.PreferencesPrint.GetValue("Email.Template"))
        End If

    End Sub

End Class
