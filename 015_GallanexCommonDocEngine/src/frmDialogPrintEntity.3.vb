' Sets up a document-creation dialog for an Act! record, whether built-in or custom. The
' constructor stores the host objects, the context records and three preference sets, and gathers
' lists of related records. It then calls PopulateListTemplates and RefreshControls, restores the
' last chosen template and only then subscribes the three document-name handlers. RefreshControls
' loads the option controls from the Preferences and PreferencesEntity sets and fills the
' name-field combo from the host table's field descriptors. It sets the name text box last, and
' every step depends on HostApplication, HostFramework and the stored records already being
' assigned.
Imports Act.Framework
Imports Act.Framework.Activities

Imports Act.Framework.CustomEntities

Imports System.Drawing
Imports Gallanex.Common.Classes

Imports DevExpress.XtraReports
Imports DevExpress.XtraEditors

Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.ANSI_FieldCodes

Partial Public Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Entity, EntityManager, the tab and view modes and the parent and child objects arrive typed
    ''' as Object and are used through late binding, so a wrong object type fails only at run time.
    ''' CreateTypeDefault is not stored by this constructor. The order of steps matters: fields
    ''' first, then the template list, then RefreshControls, then the saved template index, then the
    ''' handlers.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As Object, ByVal EntityTabMode As Object, ByVal HostTableName As ACTData.ACTTableName, ByVal cDocumentNameAndPath As String, ByVal EntityDataRow As DataRow, ByVal Entity As Object, ByVal EntityManager As Object, ByVal EntityParent As Object, ByVal EntityParentManager As Object, ByVal EntityListChild As Object, ByVal EntityListChildManager As Object, ByVal CurrentActivity As Act.Framework.Activities.Activity, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal cPreferences_Toolkit As Object, ByVal cPreferences_ToolkitEntity As Object, ByVal CreateTypeDefault As Integer, ByVal intTotal As Integer, ByVal intCurrent As Integer)

        InitializeComponent()

        ' Both host objects must be assigned before RefreshControls runs, because it reads the
        ' application state and the framework's field descriptors through them.
        Me.HostFramework = HostFramework
        Me.HostApplication = HostApplication

        ' The dialog opens with the Word group showing and the reports group hidden.
        Me.grpReports.Visible = False
        Me.grpWord.Visible = True

        Me.intTotal = intTotal
        Me.intCurrent = intCurrent

        ' RefreshControls reads EntityTabMode, HostTableName, Entity and EntityManager, so these
        ' fields must be set before it is called below.
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.HostTableName = HostTableName
        Me.EntityDataRow = EntityDataRow

        Me.Entity = Entity
        Me.EntityParent = EntityParent
        Me.EntityListChild = EntityListChild
        Me.EntityManager = EntityManager
        Me.EntityParentManager = EntityParentManager
        Me.EntityListChildManager = EntityListChildManager

        Me.CurrentActivity = CurrentActivity
        Me.CurrentOpportunity = CurrentOpportunity
        Me.CurrentActivity = CurrentActivity
        Me.CurrentOpportunity = CurrentOpportunity
        Me.CurrentContact = CurrentContact
        Me.CurrentCompany = CurrentCompany
        Me.CurrentGroup = CurrentGroup

        ' Entity is an Object, so these four Get calls are resolved by late binding. Passing
        ' Nothing is simply the argument these methods receive here.
        If Not Entity Is Nothing Then
            Me.AttachedContactList = Entity.GetContacts(Nothing)
            Me.AttachedGroupList = Entity.GetGroups(Nothing)
            Me.AttachedCompanyList = Entity.GetCompanies(Nothing)
            Me.AttachedOpportunityList = Entity.GetOpportunities(Nothing)
        End If

        ' For an activity, the contact, group and company lists are replaced, while the
        ' opportunity list keeps whatever the Entity branch set. If Entity is also non-null,
        ' RefreshControls later reassigns all four lists from Entity again.
        If Not CurrentActivity Is Nothing Then
            Me.AttachedContactList = Gallanex.Common.Classes.Activities.GetCurrentContacts(Me.HostApplication, Me.HostFramework, CurrentActivity.ActivityContacts, False)
            Me.AttachedGroupList = CurrentActivity.GetGroups()
            Me.AttachedCompanyList = CurrentActivity.GetCompanies()
        End If

        Me.TemplateNameAndPath = cDocumentNameAndPath

        ' Preferences holds the toolkit-wide settings and PreferencesEntity the per-entity ones.
        ' PreferencesPrint is a new set rooted in a folder under the user's Personal (My
        ' Documents) folder.
        Me.Preferences = cPreferences_Toolkit
        Me.PreferencesEntity = cPreferences_ToolkitEntity
        Me.PreferencesPrint = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\")

        ' Runs before the selection check below, which reads lstTemplates' item and selection
        ' counts.
        PopulateListTemplates()
        RefreshControls()

        ' The saved index is restored only when nothing is selected yet and at least one template
        ' exists. Custom sub-entities key the setting by their managed entity's name and other
        ' tables by the enum name, for example CONTACT.CreateDocument.SelectedDocument. A missing
        ' value fails CInt and an index past the list fails the setter, and both fall back to the
        ' first template.
        If lstTemplates.SelectedItems.Count = 0 And lstTemplates.Items.Count > 0 Then
            Try
                Select Case Me.HostTableName
                    Case ACTData.ACTTableName.CustomSubEntity
                        lstTemplates.SelectedIndex = CInt(PreferencesEntity.GetValue(Me.EntityManager.ManagedEntity.Name & ".CreateDocument.SelectedDocument"))
                    Case Else
                        lstTemplates.SelectedIndex = CInt(PreferencesEntity.GetValue(Me.HostTableName.ToString & ".CreateDocument.SelectedDocument"))
                End Select
            Catch ex As Exception
                lstTemplates.SelectedIndex = 0
            End Try
        End If

        ' Because these subscriptions are added after RefreshControls, the preference values it
        ' loaded into these three controls do not reach the handlers through this wiring.
        AddHandler chkDocNameAppendDate.CheckedChanged, AddressOf chkDocNameAppendDate_CheckedChanged
        AddHandler chkDocNameUseField.CheckedChanged, AddressOf chkDocNameUseField_CheckedChanged
        AddHandler cboDocNameUseField.SelectedIndexChanged, AddressOf cboDocNameUseField_SelectedIndexChanged

    End Sub

#If False Then ' GetDocumentName repeats the one of 013's frmDialogPrintEntity.3.vb, the part built with this one
    Private Function GetDocumentName() As String
        Try
            Dim txtAdd As String = Me.PreferencesEntity.GetValue("Document.Name.Child.MergCode." & HostTableName.ToString)

            If txtAdd.Contains("<<") And txtAdd.Contains(">>") Then
                Me.chkDocNameAppendDate.Enabled = False
                Me.chkDocNameUseField.Enabled = False
                Me.cboDocNameUseField.Enabled = False
                Me.txtDocumentname.Enabled = False
                Return txtAdd
            Else
                Me.txtDocumentname.Enabled = True

                Me.chkDocNameAppendDate.Enabled = True
                Me.chkDocNameUseField.Enabled = True
                Me.cboDocNameUseField.Enabled = True

            End If


            If Me.TemplateNameAndPath = String.Empty Then
                Return String.Empty
            End If

            Dim returnValue As String = Computer.JustFileNameNoExt(Me.TemplateNameAndPath)

            returnValue = returnValue.Replace("\", "")
            returnValue = returnValue.Replace("/", "")
            returnValue = returnValue.Replace(":", "")
            returnValue = returnValue.Replace("*", "")
            returnValue = returnValue.Replace("?", "")
            returnValue = returnValue.Replace("'", "")
            returnValue = returnValue.Replace(">", "")
            returnValue = returnValue.Replace("<", "")
            returnValue = returnValue.Replace("|", "")

            If returnValue <> String.Empty Then

                'create document name
                returnValue = returnValue.Replace(Me.EntityName & ".", "")
                If Me.intCurrent <> 0 And Not (Me.intCurrent = 1 And Me.intTotal = 1) Then
                    returnValue &= "-" & Me.intCurrent.ToString()
                    lblCounter.Visible = True
                    lblCounter.Text = "Row " & Me.intCurrent.ToString() & " of " & Me.intTotal.ToString()
                End If
            Else

                returnValue = "Untitled"
            End If


            If Me.chkDocNameUseField.Checked Then
                Select Case Me.HostTableName
                    Case ACTData.ACTTableName.ACTIVITY

                        Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Activities.GetFieldDescriptors
                        Dim fd As Act.Framework.ComponentModel.DBFieldDescriptor
                        Dim i As Integer = 0

                        While i < fdArray.Length

                            fd = fdArray(i)
                            If Not fd.DisplayName Is Nothing Then
                                If fd.DisplayName = cboDocNameUseField.SelectedValue Then
                                    returnValue = fd.GetValue(Me.CurrentActivity)
                                    Exit While
                                End If
                            End If
                            i += 1
                        End While

                    Case ACTData.ACTTableName.COMPANY
                        Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Companies.GetFieldDescriptors
                        Dim fd As Act.Framework.ComponentModel.DBFieldDescriptor
                        Dim i As Integer = 0

                        While i < fdArray.Length
                            fd = fdArray(i)
                            If Not fd.DisplayName Is Nothing Then
                                If fd.DisplayName = cboDocNameUseField.SelectedValue Then
                                    returnValue = fd.GetValue(Me.CurrentCompany)
                                    Exit While
                                End If
                            End If
                            i += 1
                        End While
                    Case ACTData.ACTTableName.CONTACT

                        Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Contacts.GetFieldDescriptors
                        Dim fd As Act.Framework.ComponentModel.DBFieldDescriptor
                        Dim i As Integer = 0

                        While i < fdArray.Length
                            fd = fdArray(i)
                            If Not fd.DisplayName Is Nothing Then
                                If fd.DisplayName = cboDocNameUseField.SelectedValue Then
                                    returnValue = fd.GetValue(Me.CurrentContact)
                                    Exit While
                                End If
                            End If
                            i += 1
                        End While
                    Case ACTData.ACTTableName.GROUP

                        Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Groups.GetFieldDescriptors
                        Dim fd As Act.Framework.ComponentModel.DBFieldDescriptor
                        Dim i As Integer = 0

                        While i < fdArray.Length
                            fd = fdArray(i)
                            If Not fd.DisplayName Is Nothing Then
                                If fd.DisplayName = cboDocNameUseField.SelectedValue Then
                                    returnValue = fd.GetValue(Me.CurrentGroup)
                                    Exit While
                                End If
                            End If
                            i += 1
                        End While
                    Case ACTData.ACTTableName.OPPORTUNITY

                        Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Opportunities.GetFieldDescriptors
                        Dim fd As Act.Framework.ComponentModel.DBFieldDescriptor
                        Dim i As Integer = 0

                        While i < fdArray.Length
                            fd = fdArray(i)
                            If Not fd.DisplayName Is Nothing Then
                                If fd.DisplayName = cboDocNameUseField.SelectedValue Then
                                    returnValue = fd.GetValue(Me.CurrentOpportunity)
                                    Exit While
                                End If
                            End If
                            i += 1
                        End While
                    Case ACTData.ACTTableName.CustomSubEntity
                        Dim sf As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(CStr(cboDocNameUseField.SelectedValue), Me.EntityManager)

                        If Not sf Is Nothing Then
                            Dim strValue As String = CStr(sf.GetValue(Me.Entity)) 'custom fields

                            If Not strValue Is DBNull.Value And strValue <> String.Empty Then
                                returnValue = strValue
                            End If

                        End If
                End Select
            End If


            If Me.chkDocNameAppendDate.Checked Then
                returnValue = String.Format("{0}_{1}", returnValue, Format(Now, "yyy-MM-dd"))
            End If

            Return returnValue
        Catch ex As Exception
            LogError.Write(ex, "GetDocumentName")
        End Try

    End Function
#End If


    ''' <summary>
    ''' Loads the dialog's options and ends by filling the document name. A later call repeats every
    ''' step, including clearing and refilling the field combo, so it can be used to resync the
    ''' controls.
    ''' </summary>
    Private Sub RefreshControls()

        Try

            ' These labels need a contact list. Any exception here jumps to
            ' the Catch and skips everything below, including the saved preferences.
            btnRepCurrentLookup.Text = "Change Lookup  ( current is " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " contacts )"
            ' With no current contact, the label keeps its previous text.
            If Not Me.HostApplication.ApplicationState.CurrentContact Is Nothing Then
                lblRepCurrentContact.Text = Me.HostApplication.ApplicationState.CurrentContact.FullName & " only"
            End If
            lblRepAllContacts.Text = "All " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " " &
                              "contacts."


            ' When an entity is present, the type combo stays editable and follows the tab mode.
            ' Indexes 0 to 3 mean contact, company, group and opportunity in that order.
            If Not Me.Entity Is Nothing Then

                Me.cboEntityType.Enabled = True


                ' EntityTabMode is an Object, so a Nothing value fails here with a null reference.
                ' That sends control to the Catch, and the rest of the method is skipped.
                Select Case Me.EntityTabMode.ToString.ToUpper
                    Case "CONTACT"
                        Me.cboEntityType.SelectedIndex = 0
                    Case "COMPANY"
                        Me.cboEntityType.SelectedIndex = 1
                    Case "GROUP"
                        Me.cboEntityType.SelectedIndex = 2
                    Case "OPPORTUNITY"
                        Me.cboEntityType.SelectedIndex = 3
                    ' An unrecognised tab mode keeps the user's current choice and only defaults
                    ' to contacts (index 0) when nothing is selected (index -1).
                    Case Else
                        If Me.cboEntityType.SelectedIndex < 0 Then
                            Me.cboEntityType.SelectedIndex = 0
                        End If
                End Select


                ' The lists are rebuilt on each refresh from the entity's current links.
                Me.AttachedContactList = Me.Entity.GetContacts(Nothing)
                Me.AttachedGroupList = Me.Entity.GetGroups(Nothing)
                Me.AttachedCompanyList = Me.Entity.GetCompanies(Nothing)
                Me.AttachedOpportunityList = Me.Entity.GetOpportunities(Nothing)

            Else

                ' With no entity, the type is fixed by the first non-null context record in this
                ' priority: contact, company, group, opportunity. An activity alone maps to
                ' contacts. If every record is Nothing, the previous selection stays.
                Me.cboEntityType.Enabled = False
                If Not Me.CurrentContact Is Nothing Then
                    Me.cboEntityType.SelectedIndex = 0
                ElseIf Not Me.CurrentCompany Is Nothing Then
                    Me.cboEntityType.SelectedIndex = 1
                ElseIf Not Me.CurrentGroup Is Nothing Then
                    Me.cboEntityType.SelectedIndex = 2
                ElseIf Not Me.CurrentOpportunity Is Nothing Then
                    Me.cboEntityType.SelectedIndex = 3
                ElseIf Not Me.CurrentActivity Is Nothing Then
                    Me.cboEntityType.SelectedIndex = 0
                End If


            End If


            ' Creating one document per contact only makes sense with more than one contact
            ' listed. With zero or one contact the box is forced off and disabled, whatever the
            ' saved preference says. Here the preference must read TRUE exactly to check the box.
            If ListBoxContacts.Items.Count > 1 Then
                Me.chkUnique.Checked = IIf(Preferences.GetValue("Document.Entity.UniquePerContact") = "TRUE", True, False)
                Me.chkUnique.Enabled = True
            Else
                Me.chkUnique.Enabled = False
                Me.chkUnique.Checked = False

            End If


            ' These three options default to on: only a stored FALSE clears them, and any other
            ' value, including an empty one, checks them.
            Me.chkPreviewEmail.Checked = IIf(PreferencesEntity.GetValue("Document.Entity.Preview") = "FALSE", False, True)
            Me.chkCreateHistory.Checked = IIf(PreferencesEntity.GetValue("Document.Entity.CreateHistory") = "FALSE", False, True)
            Me.chkAttach.Checked = IIf(PreferencesEntity.GetValue("Document.Entity.Attach") = "FALSE", False, True)


            ' Empty stored values fall back to No Conversion and Open document. Each preference is
            ' read twice, once to test it and once to assign it.
            If PreferencesEntity.GetValue("Document.Entity.BeforeAttach") <> String.Empty Then
                cboDocumentType.SelectedValue = PreferencesEntity.GetValue("Document.Entity.BeforeAttach")
            Else
                cboDocumentType.SelectedValue = "No Conversion"
            End If

            If PreferencesEntity.GetValue("Document.Entity.AfterAttach") <> String.Empty Then
                Me.cboDocumentAction.SelectedValue = Me.PreferencesEntity.GetValue("Document.Entity.AfterAttach")
            Else
                Me.cboDocumentAction.SelectedValue = "Open document"
            End If


            ' Same default-on rule: only FALSE turns these options off.
            Me.chkAutoExpand.Checked = IIf(PreferencesEntity.GetValue("Document.Entity.AutoExpandLineItems") = "FALSE", False, True)
            Me.chkUseSettingForAllRows.Checked = IIf(PreferencesEntity.GetValue("Document.Entity.UseTheseSettingsForAllRows") = "FALSE", False, True)


            'cboDocNameUseField fill.
            cboDocNameUseField.Items.Clear()
            ' Declared once here and shared by the five built-in table cases below.
            Dim fd As Act.Framework.ComponentModel.DBFieldDescriptor


            ' Each built-in table offers the display names of its own field descriptors and skips
            ' fields without one. Custom sub-entities offer field aliases from their manager. Any
            ' other table name leaves the combo empty.
            Select Case Me.HostTableName

                Case ACTData.ACTTableName.ACTIVITY

                    Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Activities.GetFieldDescriptors
                    Dim i As Integer = 0

                    While i < fdArray.Length
                        fd = fdArray(i)
                        If Not fd.DisplayName Is Nothing Then
                            cboDocNameUseField.Items.Add(fd.DisplayName)
                        End If
                        i += 1
                    End While

                Case ACTData.ACTTableName.COMPANY

                    Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Companies.GetFieldDescriptors
                    Dim i As Integer = 0

                    While i < fdArray.Length
                        fd = fdArray(i)
                        If Not fd.DisplayName Is Nothing Then
                            cboDocNameUseField.Items.Add(fd.DisplayName)
                        End If
                        i += 1
                    End While

                Case ACTData.ACTTableName.CONTACT


                    Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Contacts.GetFieldDescriptors
                    Dim i As Integer = 0

                    While i < fdArray.Length
                        fd = fdArray(i)
                        If Not fd.DisplayName Is Nothing Then
                            cboDocNameUseField.Items.Add(fd.DisplayName)
                        End If
                        i += 1
                    End While

                Case ACTData.ACTTableName.GROUP

                    Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Groups.GetFieldDescriptors
                    Dim i As Integer = 0

                    While i < fdArray.Length
                        fd = fdArray(i)
                        If Not fd.DisplayName Is Nothing Then
                            cboDocNameUseField.Items.Add(fd.DisplayName)
                        End If
                        i += 1
                    End While

                Case ACTData.ACTTableName.OPPORTUNITY


                    Dim fdArray As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Opportunities.GetFieldDescriptors
                    Dim i As Integer = 0

                    While i < fdArray.Length
                        fd = fdArray(i)
                        If Not fd.DisplayName Is Nothing Then
                            cboDocNameUseField.Items.Add(fd.DisplayName)
                        End If
                        i += 1
                    End While


                Case ACTData.ACTTableName.CustomSubEntity

                    ' EntityManager is late bound here and must expose
                    ' GetCustomEntityFieldDescriptors. A null manager throws, and control goes to
                    ' the Catch.
                    Dim cefdarray As CustomEntityFieldDescriptor() = Me.EntityManager.GetCustomEntityFieldDescriptors()

                    Dim i As Integer = 0
                    Dim fdentity As CustomEntityFieldDescriptor

                    While i < cefdarray.Length
                        fdentity = cefdarray(i)
                        If Not fdentity.Alias Is Nothing Then
                            cboDocNameUseField.Items.Add(fdentity.Alias)

                        End If

                        i += 1
                    End While

            End Select

            ' Setting Sorted after filling reorders the items already added, so index 0 below
            ' means the alphabetically first field, not the first descriptor.
            cboDocNameUseField.Sorted = True


            ' These two naming options default to off and need a stored TRUE to be checked.
            Me.chkDocNameAppendDate.Checked = IIf(PreferencesEntity.GetValue("Document.Name.AppendDate") = "TRUE", True, False)

            Me.chkDocNameUseField.Checked = IIf(PreferencesEntity.GetValue("Document.Name.UseField") = "TRUE", True, False)

            ' The field combo is only editable while naming from a field is on. The handler
            ' subscribed in the constructor covers later toggles.
            Me.cboDocNameUseField.Enabled = chkDocNameUseField.Checked

            ' A stored field name is reselected. Otherwise the first sorted field is picked, and
            ' only if the combo has items, since setting index 0 on an empty list would throw.
            If Me.PreferencesEntity.GetValue("Document.Name.UseField.Name") <> String.Empty Then
                Me.cboDocNameUseField.SelectedValue = Me.PreferencesEntity.GetValue("Document.Name.UseField.Name")
            Else
                If Me.cboDocNameUseField.Items.Count > 0 Then
                    Me.cboDocNameUseField.SelectedIndex = 0
                End If

            End If


            ' Runs after the naming checkboxes and the field combo hold their loaded values, so
            ' the name is computed with the current settings.
            Me.txtDocumentname.Text = Me.GetDocumentName()

        Catch ex As Exception
            ' The tag names the constructor path because that is where this method is first
            ' called. Errors are logged and not rethrown, so the dialog still opens with whatever
            ' controls were set before the failure.
            LogError.Write(ex, "New:RefreshControls")
        End Try
    End Sub




#Region "Utility"

    ''' <summary>
    ''' Returns the template file extension, without a dot, from the user's default word processor
    ''' preference. TPL is returned when the preference matches either of the two names tested. Any
    ''' other value, including one never set, gives DOC.
    ''' </summary>
    Private ReadOnly Property TemplateExtensions() As String
        Get
            Dim returnValue As String = String.Empty

            Dim strDefWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

            If strDefWP = "ACT! Word Processor" Or strDefWP = "ACT" Then
                returnValue = "TPL"
            Else
                returnValue = "DOC"
            End If


            Return returnValue
        End Get

    End Property

    ''' <summary>
    ''' Report layouts always use the REPX extension, whatever the word processor setting.
    ''' </summary>
    Private ReadOnly Property ReportExtensions() As String
        Get
            Return "REPX"
        End Get
    End Property

#End Region

End Class
