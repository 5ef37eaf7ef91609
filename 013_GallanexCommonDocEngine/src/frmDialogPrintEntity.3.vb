' Builds the output file name for a document merge and runs the merge from the print dialog.
' GetDocumentName derives the name from several sources: a saved merge-code pattern, the template
' file name, a row counter, an optional record field, today's date and a prefix. It also switches
' the naming and report-mode controls on or off. btnCreate_Click, which PrintDocument also
' reaches, first saves every dialog setting to the preference stores. It then works out the
' contact, company, group and opportunity to merge, lets the list box override them, and calls
' Document.EntityCreateFromTemplate either once or once per checked item.
Imports Microsoft.Win32
Imports System.IO.Packaging
Imports Act.Shared
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Extensions
Imports DevExpress.XtraReports.UI
Imports Act.UI
Imports DevExpress.XtraPrinting
Imports Gallanex.Common.GridEx
Imports DevExpress
Imports DevExpress.XtraGrid

Imports FW = Act.Framework
Imports MT = Act.Framework.MutableEntities
Imports DE = Act.Framework.CustomEntities
Imports FWC = Act.Framework.Companies
Imports FWCON = Act.Framework.Contacts
Imports FWOPP = Act.Framework.Opportunities
Imports FWOPS = Act.Framework.OrderStatus
Imports FWPROD = Act.Framework.Products
Imports FWPROP = Act.Framework.Properties
Imports FWAF = Act.Framework.ComponentModel
Imports FWACT = Act.Framework.Activities
Imports FWPROC = Act.Framework.Processes
Imports FWPAL = Act.Framework.PickList
Imports FWAS = Act.Framework.Assemblies
Imports FWGRO = Act.Framework.Groups
Imports FWUS = Act.Framework.Users

Imports ADaCo = ActiveDatabaseSoftware.ActiveQueryBuilder
Imports DA = Act.Framework.DataAccess
Imports System.Web.Mail

Imports TaskScheduler
Imports TaskSchedulerEditor
Imports MR = Act.Framework.DataAccess.MergeRecord
Imports System.Text.RegularExpressions

Imports DD = System.Data

Partial Public Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Returns a file name without a folder. A saved pattern containing both &lt;&lt; and &gt;&gt;
    ''' wins outright; otherwise the name is built from the template file name. Any exception is
    ''' logged, and the function then returns Nothing, which is the default value of a String
    ''' function.
    ''' </summary>
    Private Function GetDocumentName() As String
        Try
            ' btnCreate_Click writes this key with the typed name for the same host table. A name
            ' typed with << and >> delimiters is therefore reused for later documents of that
            ' table.
            Dim docNames As String = PreferencesEntity.GetValue("Document.Name.Child.MergCode." & Me.HostTableName.ToString)
            If docNames.Contains("<<") And docNames.Contains(">>") Then

                ' While a merge-code pattern is in force, the controls that build a name are
                ' disabled and the pattern is returned untouched. None of the steps below run,
                ' including the report-mode toggle.
                chkDocNameAppendDate.Enabled = False
                chkDocNameUseField.Enabled = False
                cboDocNameUseField.Enabled = False
                txtDocumentname.Enabled = False
                Return docNames
            End If
            ' Re-enabling here undoes a lock left by an earlier call whose saved pattern had merge
            ' codes.
            txtDocumentname.Enabled = True
            chkDocNameAppendDate.Enabled = True
            chkDocNameUseField.Enabled = True
            cboDocNameUseField.Enabled = True
            ' Without a template there is nothing to derive a name from, so an empty name is
            ' returned and the report-mode controls keep their previous state.
            If Me.TemplateNameAndPath = String.Empty Then
                Return String.Empty
            End If
            Dim strTemplateNameFileNameOnly As String = Computer.JustFileNameNoExt(Me.TemplateNameAndPath)
            strTemplateNameFileNameOnly = Strings.StripInvalidCharacters(strTemplateNameFileNameOnly)

            If strTemplateNameFileNameOnly <> String.Empty Then
                ' The entity name and its dot are removed from the template name. For example,
                ' with EntityName "Opportunity", a base name "Opportunity.Quote" becomes "Quote".
                strTemplateNameFileNameOnly = strTemplateNameFileNameOnly.Replace(Me.EntityName & ".", "")
                ' A row suffix is added when rows are counted. With intCurrent 2 and intTotal 5
                ' the name becomes "Quote-2" and the label shows "Row 2 of 5"; 1 of 3 gives
                ' "Quote-1". An intCurrent of 0, or 1 of 1, leaves the name and the label
                ' untouched.
                If intCurrent <> 0 And Not (intCurrent = 1 And intTotal = 1) Then
                    strTemplateNameFileNameOnly = strTemplateNameFileNameOnly & "-" & intCurrent.ToString
                    lblCounter.Visible = True
                    lblCounter.Text = "Row " & intCurrent.ToString & " of " & intTotal.ToString
                End If
            Else
                ' Reached only when the stripped template name is already empty, before the entity
                ' prefix is removed.
                strTemplateNameFileNameOnly = "Untitled"
            End If
            ' When a field is chosen, its value replaces the whole base name, including any row
            ' suffix added above. The combo's selected value is compared with each descriptor's
            ' display name, and the first match wins. If nothing matches, the template-based name
            ' stays.
            If chkDocNameUseField.Checked Then
                Select Case Me.HostTableName
                    Case ACTTableName.Activity
                        For Each df As FWAF.DBFieldDescriptor In Me.HostFramework.Activities.GetFieldDescriptors
                            If df.DisplayName IsNot Nothing Then
                                If df.DisplayName = cboDocNameUseField.SelectedValue Then
                                    strTemplateNameFileNameOnly = df.GetValue(Me.CurrentActivity)
                                    Exit For
                                End If
                            End If
                        Next
                    Case ACTTableName.Company
                        For Each df As FWAF.DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                            If df.DisplayName IsNot Nothing Then
                                If df.DisplayName = cboDocNameUseField.SelectedValue Then
                                    strTemplateNameFileNameOnly = df.GetValue(Me.CurrentCompany)
                                    Exit For
                                End If
                            End If
                        Next
                    Case ACTTableName.Contact
                        ' CONTACTID is handled without descriptors: the current contact's ID
                        ' becomes the name.
                        If cboDocNameUseField.SelectedValue = "CONTACTID" Then
                            strTemplateNameFileNameOnly = Me.CurrentContact.ID.ToString
                        Else
                            For Each df As FWAF.DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                                If df.DisplayName IsNot Nothing Then
                                    If df.DisplayName = cboDocNameUseField.SelectedValue Then
                                        strTemplateNameFileNameOnly = df.GetValue(Me.CurrentContact)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Case ACTTableName.Group
                        For Each df As FWAF.DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                            If df.DisplayName IsNot Nothing Then
                                If df.DisplayName = cboDocNameUseField.SelectedValue Then
                                    strTemplateNameFileNameOnly = df.GetValue(Me.CurrentGroup)
                                    Exit For
                                End If
                            End If
                        Next
                    Case ACTTableName.Opportunity
                        For Each df As FWAF.DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                            If df.DisplayName IsNot Nothing Then
                                If df.DisplayName = cboDocNameUseField.SelectedValue Then
                                    strTemplateNameFileNameOnly = df.GetValue(Me.CurrentOpportunity)
                                    Exit For
                                End If
                            End If
                        Next
                    Case ACTTableName.CustomEntity
                        ' The custom entity field is looked up through
                        ' CustomSubEntity.GetFieldDescriptorByANYString. Its value replaces the
                        ' name only when it is not empty, so a blank field keeps the
                        ' template-based name.
                        If cboDocNameUseField.SelectedValue IsNot Nothing Then
                            Dim custFieldJustMade As FW.CustomEntities.CustomEntityFieldDescriptor
                            custFieldJustMade = CustomSubEntity.GetFieldDescriptorByANYString(cboDocNameUseField.SelectedValue, Me.EntityManager)
                            If custFieldJustMade IsNot Nothing Then
                                Dim val As String = custFieldJustMade.GetValue(Me.Entity)
                                If Not val Is System.DBNull.Value And val <> String.Empty Then
                                    strTemplateNameFileNameOnly = val
                                End If
                            End If
                        End If
                End Select
            End If
            ' The date is joined with an underscore after any field value. For example, "Quote"
            ' becomes "Quote_" followed by today's date in the given pattern.
            If chkDocNameAppendDate.Checked Then
                strTemplateNameFileNameOnly = String.Format("{0}_{1}", strTemplateNameFileNameOnly, Format(Now, "yyy-MM-dd"))
            End If
            ' Report mode applies only to template paths ending in REPX. The comparison is made in
            ' upper case, so the case of the extension does not matter.
            If Me.TemplateNameAndPath.ToUpper.EndsWith("REPX") Then
                Label11.Enabled = True
                cboRunReportMode.Enabled = True
            Else
                Label11.Enabled = False
                cboRunReportMode.Enabled = False
            End If
            ' The prefix is used only when a field is chosen. With CONTACTID, the prefix and ID
            ' are returned without stripping invalid characters. With any other field, the joined
            ' text is stripped. With use-field unchecked, the prefix is ignored and only the name
            ' is stripped again.
            If chkDocNameUseField.Checked And (cboDocNameUseField.SelectedValue = "CONTACTID") Then
                Return txtFileNamePrefix.Text & strTemplateNameFileNameOnly
            Else
                If Not chkDocNameUseField.Checked Then
                    Return Strings.StripInvalidCharacters(strTemplateNameFileNameOnly)
                Else
                    Return Strings.StripInvalidCharacters(txtFileNamePrefix.Text & strTemplateNameFileNameOnly)
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "GetDocumentName")
        End Try
    End Function

    ''' <summary>
    ''' Runs the same path as pressing Create, so a caller can produce the document without a click;
    ''' the handler never reads its sender or event arguments.
    ''' </summary>
    Public Sub PrintDocument()
        Try
            btnCreate_Click(Nothing, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "PrintDocument")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the name, saves the settings, resolves the related records, creates one or more
    ''' documents and then closes the dialog. Any exception is logged and the dialog stays open.
    ''' </summary>
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Try
            ' Only the name text box is checked here; the other fields may be blank when creation
            ' starts.
            If txtDocumentname.Text = String.Empty Then
                MessageBox.Show("Document name can not be blank.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDocumentname.Focus()
                Return
            End If
            Cursor.Current = Cursors.WaitCursor

            ' Settings are saved before any document is created, so they persist even if creation
            ' later fails. Flags are stored as the strings TRUE and FALSE, and the single-document
            ' call below reads the auto-expand flag back in that form.
            PreferencesEntity.SetValue("Document.Name.UseField.Name", cboDocNameUseField.SelectedValue)
            PreferencesEntity.SetValue("Document.Name.AppendDate", IIf(chkDocNameAppendDate.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Name.UseField", IIf(chkDocNameUseField.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.UniquePerContact", IIf(chkUnique.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.Preview", IIf(chkPreviewEmail.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.CreateHistory", IIf(chkCreateHistory.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.Attach", IIf(chkAttach.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Location", txtLocation.Text)
            PreferencesEntity.SetValue("Document.FileName.Prefix", txtFileNamePrefix.Text)
            ' The location is also written to the print preference store, which is passed into the
            ' merge as PreferencesPrint.
            PreferencesPrint.SetValue("Document.Location", txtLocation.Text)
            PreferencesEntity.SetValue("Document.Entity.BeforeAttach", cboDocumentType.SelectedValue)
            PreferencesEntity.SetValue("Document.Entity.AfterAttach", cboDocumentAction.SelectedValue)
            ' Besides the selected action value, its list index is stored as text.
            PreferencesEntity.SetValue("Document.Entity.CreateTypeDefault", cboDocumentAction.SelectedIndex.ToString)
            PreferencesEntity.SetValue("Document.Entity.AutoExpandLineItems", IIf(chkAutoExpand.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue("Document.Entity.UseTheseSettingsForAllRows", IIf(chkUseSettingForAllRows.Checked, "TRUE", "FALSE"))
            ' Saving the typed name under the host table's key feeds the next GetDocumentName
            ' call. A name containing both << and >> will then be reused as it stands.
            PreferencesEntity.SetValue("Document.Name.Child.MergCode." & Me.HostTableName.ToString, txtDocumentname.Text)

            ' These start as Nothing and are filled from the first source that applies: the
            ' current activity, then the current opportunity, then the custom entity, otherwise
            ' the form's current records.
            Dim currContact As FWCON.Contact = Nothing
            Dim currCompany As FWC.Company = Nothing
            Dim currGroup As FWGRO.Group = Nothing
            Dim currOpportunity As FWOPP.Opportunity = Nothing

            ' For an activity, the contact comes from the form's current contact, while the
            ' attached lists come from the activity. The first company, group and opportunity
            ' become the current ones. Each list is read in its own Try, so a failure on one
            ' leaves the others loaded and that record as Nothing.
            If Not Me.CurrentActivity Is Nothing Then
                currContact = Me.CurrentContact
                AttachedContactList = Activities.GetContacts(Me.HostFramework, CurrentActivity, True, False)
                Try
                    If CurrentActivity.GetCompanies IsNot Nothing Then
                        Me.AttachedCompanyList = Me.CurrentActivity.GetCompanies
                        If CurrentActivity.GetCompanies.Count > 0 Then
                            currCompany = CurrentActivity.GetCompanies.Item(0)
                        End If
                    End If
                Catch eA As Exception
                End Try
                Try
                    If Me.CurrentActivity.GetGroups IsNot Nothing Then
                        Me.AttachedGroupList = Me.CurrentActivity.GetGroups
                        If Me.CurrentActivity.GetGroups.Count > 0 Then
                            currGroup = Me.CurrentActivity.GetGroups.Item(0)
                        End If
                    End If
                Catch eA As Exception
                End Try
                Try
                    If Me.CurrentActivity.GetOpportunities IsNot Nothing Then
                        Me.AttachedOpportunityList = Me.CurrentActivity.GetOpportunities
                        If Me.CurrentActivity.GetOpportunities.Count > 0 Then
                            currOpportunity = Me.CurrentActivity.GetOpportunities.Item(0)
                        End If
                    End If
                Catch eA As Exception
                End Try
            ElseIf Not Me.CurrentOpportunity Is Nothing Then
                ' An opportunity supplies itself plus the first of its contacts, companies and
                ' groups. The attached lists are taken from it the same way as for an activity.
                currOpportunity = Me.CurrentOpportunity
                Try
                    If Me.CurrentOpportunity.GetContacts(Nothing) Is Nothing = False Then
                        Me.AttachedContactList = Me.CurrentOpportunity.GetContacts(Nothing)
                        If Me.CurrentOpportunity.GetContacts(Nothing).Count > 0 Then
                            currContact = Me.CurrentOpportunity.GetContacts(Nothing).Item(0)
                        End If
                    End If
                Catch eD As Exception
                End Try
                Try
                    If Me.CurrentOpportunity.GetCompanies(Nothing) Is Nothing = False Then
                        Me.AttachedCompanyList = Me.CurrentOpportunity.GetCompanies(Nothing)
                        If Me.CurrentOpportunity.GetCompanies(Nothing).Count > 0 Then
                            currCompany = Me.CurrentOpportunity.GetCompanies(Nothing).Item(0)
                        End If
                    End If
                Catch eD As Exception
                End Try
                Try
                    If Me.CurrentOpportunity.GetGroups(Nothing) Is Nothing = False Then
                        Me.AttachedGroupList = Me.CurrentOpportunity.GetGroups(Nothing)
                        If Me.CurrentOpportunity.GetGroups(Nothing).Count > 0 Then
                            currGroup = Me.CurrentOpportunity.GetGroups(Nothing).Item(0)
                        End If
                    End If
                Catch eD As Exception
                End Try
            ElseIf Not Me.Entity Is Nothing Then
                ' The host entity is cast to CustomSubEntity for each lookup. If the cast or a
                ' lookup throws, only that record type is left as Nothing and the remaining
                ' lookups still run.
                Try
                    If CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetContacts(Nothing) Is Nothing = False Then
                        Me.AttachedContactList = CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetContacts(Nothing)
                        If CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetContacts(Nothing).Count > 0 Then
                            currContact = CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetContacts(Nothing).Item(0)
                        End If
                    End If
                Catch eD As Exception
                End Try
                Try
                    If CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetCompanies(Nothing) Is Nothing = False Then
                        Me.AttachedCompanyList = CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetCompanies(Nothing)
                        If CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetCompanies(Nothing).Count > 0 Then
                            currCompany = CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetCompanies(Nothing).Item(0)
                        End If
                    End If
                Catch eD As Exception
                End Try
                Try
                    If CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetGroups(Nothing) Is Nothing = False Then
                        Me.AttachedGroupList = CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetGroups(Nothing)
                        If CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetGroups(Nothing).Count > 0 Then
                            currGroup = CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetGroups(Nothing).Item(0)
                        End If
                    End If
                Catch eD As Exception
                End Try
                Try
                    If CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetOpportunities(Nothing) Is Nothing = False Then
                        Me.AttachedOpportunityList = CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetOpportunities(Nothing)
                        If CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetOpportunities(Nothing).Count > 0 Then
                            currOpportunity = CType(Me.Entity, FW.CustomEntities.CustomSubEntity).GetOpportunities(Nothing).Item(0)
                        End If
                    End If
                Catch eD As Exception
                End Try
            Else
                ' With no activity, opportunity or entity, the form's current records are used
                ' directly and no attached lists are set here.
                currContact = Me.CurrentContact
                currCompany = Me.CurrentCompany
                currGroup = Me.CurrentGroup
                currOpportunity = Me.CurrentOpportunity
            End If


            ' Unique mode makes one document per checked list item. Each item overwrites only the
            ' record of its own type, and earlier assignments carry over: checking a contact and
            ' then a company gives the second document both that contact and that company. Names
            ' get a running number, so "Quote" gives "Quote1", "Quote2" and so on. With nothing
            ' checked, no document is created and the dialog still closes.
            If chkUnique.Checked Then
                Dim iCount As Integer = 1
                Dim c As Object
                For Each c In Me.ListBoxContacts.CheckedItems
                    If TypeOf (c) Is FWCON.Contact Then
                        currContact = c
                    Else
                        If TypeOf (c) Is FWC.Company Then
                            currCompany = c
                        Else
                            If TypeOf (c) Is FWGRO.Group Then
                                currGroup = c
                            Else
                                If TypeOf (c) Is FWOPP.Opportunity Then
                                    currOpportunity = c
                                Else
                                End If
                            End If
                        End If
                    End If
                    ' This call passes Nothing for the Word instance and hands over the document
                    ' type and action combos' indexes as they stand, together with the auto-expand
                    ' checkbox value.
                    Document.EntityCreateFromTemplate(Nothing, Me.HostApplication, Me.HostFramework, Me.HostTableName, Me.EntityDataRow, Me.Entity, Me.EntityManager, Me.EntityParent, Me.EntityParentManager, Me.EntityListChild, Me.EntityListChildManager, currContact, currCompany, currGroup, currOpportunity, CurrentActivity, Me.TemplateNameAndPath, txtDocumentname.Text & iCount.ToString, chkCreateHistory.CheckState, Me.chkAttach.Checked, cboDocumentType.SelectedIndex, cboDocumentAction.SelectedIndex, Me.chkAutoExpand.Checked, Not Me.chkUnique.Checked, Me.chkAttachContacts.Checked, Me.chkAttachGroups.Checked, Me.chkAttachCompanies.Checked, Me.chkAttachOpportunities.Checked, Me.PreferencesPrint, Me.chkPreviewEmail.Checked, True, True)
                    iCount = iCount + 1
                Next
            Else
                ' Without unique mode, only one document is made. The selected list item overrides
                ' the record of its type. With no selection, the first item does so, and an empty
                ' list leaves the records resolved above.
                If Me.ListBoxContacts.SelectedItem IsNot Nothing Then
                    If TypeOf (Me.ListBoxContacts.SelectedItem) Is FWCON.Contact Then
                        currContact = Me.ListBoxContacts.SelectedItem
                    Else
                        If TypeOf (Me.ListBoxContacts.SelectedItem) Is FWC.Company Then
                            currCompany = Me.ListBoxContacts.SelectedItem
                        Else
                            If TypeOf (Me.ListBoxContacts.SelectedItem) Is FWGRO.Group Then
                                currGroup = Me.ListBoxContacts.SelectedItem
                            Else
                                If TypeOf (Me.ListBoxContacts.SelectedItem) Is FWOPP.Opportunity Then
                                    currOpportunity = Me.ListBoxContacts.SelectedItem
                                Else
                                End If
                            End If
                        End If
                    End If
                Else
                    If Me.ListBoxContacts.Items.Count = 0 Then
                    Else
                        If TypeOf (Me.ListBoxContacts.Items.Item(0)) Is FWCON.Contact Then
                            currContact = Me.ListBoxContacts.Items.Item(0)
                        Else
                            If TypeOf (Me.ListBoxContacts.Items.Item(0)) Is FWC.Company Then
                                currCompany = Me.ListBoxContacts.Items.Item(0)
                            Else
                                If TypeOf (Me.ListBoxContacts.Items.Item(0)) Is FWGRO.Group Then
                                    currGroup = Me.ListBoxContacts.Items.Item(0)
                                Else
                                    If TypeOf (Me.ListBoxContacts.Items.Item(0)) Is FWOPP.Opportunity Then
                                        currOpportunity = Me.ListBoxContacts.Items.Item(0)
                                    Else
                                    End If
                                End If
                            End If
                        End If

                    End If
                End If
                ' The action and type combo indexes are mapped to enumeration values. Indexes
                ' outside the listed cases fall back to CreateNewActivity and WordPDF.
                Dim docType As Gallanex.Common.Utilities.GallanexEnumorators.DocumentType
                Dim docAction As Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction
                Select Case Me.cboDocumentAction.SelectedIndex
                    Case 0
                        docAction = DocumentAction.CreateNewActivity
                    Case 1
                        ' the list's "Open document" (015's "Edit Document": the merged document opens)
                        docAction = DocumentAction.Open
                    Case 2
                        docAction = DocumentAction.Email
                    Case 3
                        docAction = DocumentAction.Fax
                    Case 4
                        docAction = DocumentAction.OpenAsNewMessage
                    Case 5
                        docAction = DocumentAction.ViewPDF
                    Case 6
                        docAction = DocumentAction.OpenFolder
                    Case Else
                        docAction = DocumentAction.CreateNewActivity
                End Select
                ' Some indexes share a type: 0 and 2 both give WordPDF, and 1 and 5 both give
                ' Excel.
                Select Case Me.cboDocumentType.SelectedIndex
                    Case 0
                        docType = DocumentType.WordPDF
                    Case 1
                        docType = DocumentType.Excel
                    Case 2
                        docType = DocumentType.WordPDF
                    Case 3
                        docType = DocumentType.ExcelPDF
                    Case 4
                        docType = DocumentType.PowerPoint
                    Case 5
                        docType = DocumentType.Excel
                    Case Else
                        docType = DocumentType.WordPDF
                End Select

                ' Auto-expand is read back from the preference saved moments before, and any value
                ' other than FALSE counts as true, so it follows the checkbox. The name is used as
                ' typed, without a number, and the form's oWord instance is passed in.
                Document.EntityCreateFromTemplate(oWord, Me.HostApplication, Me.HostFramework, Me.HostTableName, Me.EntityDataRow, Me.Entity, Me.EntityManager, Me.EntityParent, Me.EntityParentManager, Me.EntityListChild, Me.EntityListChildManager, currContact, currCompany, currGroup, currOpportunity, CurrentActivity, Me.TemplateNameAndPath, txtDocumentname.Text, chkCreateHistory.CheckState, Me.chkAttach.Checked, docType, docAction, IIf(PreferencesEntity.GetValue("Document.Entity.AutoExpandLineItems") = "FALSE", False, True), Not Me.chkUnique.Checked, Me.chkAttachContacts.Checked, Me.chkAttachGroups.Checked, Me.chkAttachCompanies.Checked, Me.chkAttachOpportunities.Checked, Me.PreferencesPrint, Me.chkPreviewEmail.Checked, True, True)
            End If

            ' The dialog closes after creation in both modes, and the wait cursor is restored only
            ' after that.
            Me.Close()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "btnCreate_Click")
        End Try

    End Sub
  
    ''' <summary>
    ''' Attaching and choosing a save location are kept exclusive. When the document is attached,
    ''' the action choice and the record types to attach to are enabled and the location folder is
    ''' disabled; unchecking reverses all of these.
    ''' </summary>
    Private Sub chkAttach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAttach.CheckedChanged
        Me.cboDocumentAction.Enabled = Me.chkAttach.Checked
        Me.chkAttachContacts.Enabled = chkAttach.Checked
        Me.chkAttachGroups.Enabled = chkAttach.Checked
        Me.chkAttachCompanies.Enabled = chkAttach.Checked
        Me.chkAttachOpportunities.Enabled = chkAttach.Checked
        Me.txtLocation.Enabled = Not chkAttach.Checked
        Me.btnLocation.Enabled = Not chkAttach.Checked
    End Sub

End Class
