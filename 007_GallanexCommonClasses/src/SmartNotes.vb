' Opens smart-note sub-entity records in an edit form and creates new ones linked to contacts,
' companies, groups or opportunities. The short entry points, the two-part SmartNoteItemEdit
' overload and SmartNoteItemAdd, build any missing preferences. They wrap the list returned for
' the item in a new BindingSource and pass it, a fresh GridEX and Normal view and tab modes to the
' full methods. The full methods move the binding source onto the record before
' frmSubEntityItemEditSmartNotes is built, so the form and the later Update calls act on that
' record. Exceptions are written with LogError.Write and turn into False or Nothing.
Option Explicit On

Imports System.IO

Imports Act.Framework
Imports Act.Framework.Tasks
Imports Act.Framework.History
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities


Public Class SmartNotes

#Region "NEW SUBENTITIES"

    ''' <summary>
    ''' Convenience overload for callers that hold only the item and its manager. It passes Nothing
    ''' for the parent manager, parent item and icon, and returns whatever the full overload
    ''' returns.
    ''' </summary>
    Public Shared Function SmartNoteItemEdit(ByVal HostFramework As ActFramework, _
                                            subentityitem As CustomSubEntityGallanex, _
                                            entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                            PreferencesDIT As Preferences_Impact, _
                                            PreferencesEntity As Preferences_View, _
                                            PreferencesSNFA As Preferences_SmartNotes, _
                                            ShowDialog As Boolean)

        ' If either preference object is missing, both are rebuilt, so a PreferencesDIT passed in
        ' alongside a missing PreferencesEntity is replaced. Or evaluates both operands, which is
        ' harmless here because both are plain Is Nothing tests.
        If PreferencesDIT Is Nothing Or PreferencesEntity Is Nothing Then
            Dim PreferencesPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
            ' The workgroup folder comes from the host framework's supplemental file manager and
            ' is passed to both preference constructors.
            Dim WorkgroupPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
            PreferencesDIT = New Preferences_Impact(PreferencesPath, WorkgroupPath)
            ' The shared flag is True only when SharedPreferences is exactly "TRUE", compared with
            ' case. "true" or "True" yield False.
            PreferencesEntity = New Preferences_View(PreferencesPath, WorkgroupPath, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(PreferencesDIT.SharedPreferences = "TRUE", True, False), String.Empty)
        End If

        ' The binding source holds the list returned for this item and manager, so the form can
        ' work through BindingSource.Current.
        Dim suberryentity As CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)
        Dim entitybindingsource As New BindingSource
        entitybindingsource.DataSource = suberryentity

        ' A new GridEX that is not placed on any form fills the grid parameter of the full
        ' overload.
        Dim gridex As New Janus.Windows.GridEX.GridEX

        Return SmartNotes.SmartNoteItemEdit(HostFramework, _
                               GallanexEnumorators.EntityViewMode.Normal, _
                               GallanexEnumorators.EntityTabMode.Normal, _
                                        subentityitem, _
                                        Nothing, _
                                        Nothing, _
                                        entitymanager.ManagedEntity.Name, _
                                        entitymanager, _
                                        entitybindingsource, _
                                        gridex, _
                                        PreferencesEntity, _
                                        PreferencesDIT, _
                                        PreferencesSNFA, _
                                        Nothing, _
                                        ShowDialog)

    End Function

    ''' <summary>
    ''' Returns True only in dialog mode, when the dialog ends with OK and the binding source has a
    ''' current record that is then saved. The modeless path shows the form and still ends at the
    ''' final Return False. Any exception is logged and also gives False.
    ''' </summary>
    Public Shared Function SmartNoteItemEdit(ByVal HostFramework As ActFramework, _
                                     EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                     EntityTabMode As GallanexEnumorators.EntityTabMode, _
                                     subentityitem As CustomSubEntityGallanex, _
                                     parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                     parententityitem As CustomSubEntityGallanex, _
                                     entityname As String, _
                                     entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                     entitybindingsource As BindingSource, _
                                     gridex As Janus.Windows.GridEX.GridEX, _
                                     prefsEntityView As Preferences_View, _
                                     prefsToolkit As Preferences_Impact, _
                                     PreferencesSNFA As Preferences_SmartNotes, _
                                     entityIcon As Icon, _
                                     ShowDialog As Boolean) As Boolean

        Try

            ' Linear search of the bound list for the record with the same ID, so the form opens
            ' on it. DataSource is late-bound, so Count and the indexer are resolved at run time.
            ' Example: with three records and a match at index 2, Position becomes 2. An empty
            ' list runs the loop zero times, and with no match Position is left where it was.
            For i As Integer = 0 To CInt(entitybindingsource.DataSource.Count - 1)
                If subentityitem.ID = entitybindingsource.DataSource(i).ID Then
                    Try
                        entitybindingsource.Position = i
                    Catch ex As Exception
                        ' The rethrow reaches the outer Catch, so a failed positioning is logged
                        ' and the method returns False without opening the form.
                        Throw
                    End Try
                    Exit For
                End If
            Next


            ' The form receives the same binding source and grid, so navigation and edits in it
            ' affect the record positioned above.
            Dim SubEntityEditForm As New frmSubEntityItemEditSmartNotes(HostFramework, _
                                                                EntityViewMode, _
                                                                EntityTabMode, _
                                                                entityname, _
                                                                entitymanager, _
                                                                entitybindingsource, _
                                                                subentityitem, _
                                                                parententitymanager, _
                                                                parententityitem, _
                                                                gridex, _
                                                                prefsEntityView, _
                                                                prefsToolkit, _
                                                                entityIcon, _
                                                                -1, _
                                                                PreferencesSNFA)

            ' Modeless path. The item is saved before the form is shown, and the method does not
            ' wait for the form to close.
            If ShowDialog = False Then
                subentityitem.Update()
                SubEntityEditForm.ShowEntity()
            Else
                ' Dialog path. On OK the record saved is BindingSource.Current when the dialog
                ' closes, which need not be the item passed in if the form moved the position.
                If SubEntityEditForm.ShowEntityDialog = Windows.Forms.DialogResult.OK Then
                    Dim currentsubentityitem As CustomSubEntityGallanex = entitybindingsource.Current
                    ' VB compares before applying Not, so this reads Not ((current Is Nothing) =
                    ' True). It is true only when a current record exists.
                    If Not currentsubentityitem Is Nothing = True Then
                        currentsubentityitem.Update()
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "SmartNote:SmartNoteItemEdit")
        End Try

        Return False

    End Function


    ''' <summary>
    ''' Creates a new note record with default CreateNoteEventArgs. The subentityitem argument
    ''' serves only to obtain the list that the new record is added to. Returns the new record, or
    ''' Nothing as decided by SubEntityItemAdd.
    ''' </summary>
    Public Shared Function SmartNoteItemAdd(ByVal HostApplication As Act.UI.ActApplication, _
                                            ByVal HostFramework As ActFramework, _
                                            subentityitem As CustomSubEntityGallanex, _
                                            entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                            cContactList As ContactList, _
                                            cCompanyList As CompanyList, _
                                            cGroupList As GroupList, _
                                            cOpportunityList As OpportunityList, _
                                            PreferencesDIT As Preferences_Impact, _
                                            PreferencesEntity As Preferences_View, _
                                            PreferencesSNFA As Preferences_SmartNotes, _
                                            ShowDialog As Boolean) As CustomSubEntityGallanex


        ' Same preference rebuild as in SmartNoteItemEdit. If either object is missing, both are
        ' replaced.
        If PreferencesDIT Is Nothing Or PreferencesEntity Is Nothing Then
            Dim PreferencesPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
            Dim WorkgroupPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
            PreferencesDIT = New Preferences_Impact(PreferencesPath, WorkgroupPath)
            PreferencesEntity = New Preferences_View(PreferencesPath, WorkgroupPath, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(PreferencesDIT.SharedPreferences = "TRUE", True, False), String.Empty)
        End If

        Dim suberryentity As CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)
        Dim entitybindingsource As New BindingSource
        entitybindingsource.DataSource = suberryentity

        Dim gridex As New Janus.Windows.GridEX.GridEX

        ' Parent manager and parent item are passed as Nothing, and the fresh unplaced GridEX is
        ' handed on as cGridex.
        Return SmartNotes.SubEntityItemAdd(HostApplication, _
                               HostFramework, _
                               GallanexEnumorators.EntityViewMode.Normal, _
                               GallanexEnumorators.EntityTabMode.Normal, _
                               New CreateNoteEventArgs(), _
                               entitymanager.ManagedEntity.Name, _
                               entitymanager, _
                               entitybindingsource, _
                               Nothing, _
                               Nothing, _
                               gridex, _
                               cContactList, _
                               cCompanyList, _
                               cGroupList, _
                               cOpportunityList, _
                               PreferencesDIT, _
                               PreferencesEntity, _
                               PreferencesSNFA, _
                               ShowDialog)

    End Function

    ''' <summary>
    ''' Creates a record through the binding source and applies layout values from
    ''' CreateNoteEventArgs. It links the given lists, resolves template field values, and then
    ''' saves or opens the record. Returns the new record on success. Returns Nothing when no list
    ''' is given, when the dialog is cancelled, or when an exception occurs.
    ''' </summary>
    Public Shared Function SubEntityItemAdd(ByVal HostApplication As Act.UI.ActApplication, _
                                            ByVal HostFramework As ActFramework, _
                                            EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                            EntityTabMode As GallanexEnumorators.EntityTabMode, _
                                            CreateNoteEventArgs As CreateNoteEventArgs, _
                                            entityname As String, _
                                            entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                            entitybindingsource As BindingSource, _
                                            parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                            parententityitem As CustomSubEntityGallanex, _
                                            cGridex As Janus.Windows.GridEX.GridEX, _
                                            cContactList As ContactList, _
                                            cCompanyList As CompanyList, _
                                            cGroupList As GroupList, _
                                            cOpportunityList As OpportunityList, _
                                            PreferencesDIT As Preferences_Impact, _
                                            PreferencesEntity As Preferences_View, _
                                            PreferencesSNFA As Preferences_SmartNotes, _
                                            ShowDialog As Boolean) As CustomSubEntityGallanex

        Try

            ' All four lists must be Nothing to return early. In that case no record is created.
            ' And evaluates every operand, which is harmless because each is a null test.
            If cContactList Is Nothing And _
                cCompanyList Is Nothing And _
                cGroupList Is Nothing And _
                cOpportunityList Is Nothing = True Then
                Return Nothing
            End If

            ' BindingSource.AddNew creates the record in the bound list and makes it Current.
            ' Later code relies on that when it calls SetOpportunities and Update through Current.
            Dim subentityitem As CustomSubEntityGallanex = entitybindingsource.AddNew()

            ' Same ID search as in the edit method, so Position is set explicitly to the new
            ' record.
            For i As Integer = 0 To CInt(entitybindingsource.DataSource.Count - 1)
                If subentityitem.ID = entitybindingsource.DataSource(i).ID Then
                    Try
                        entitybindingsource.Position = i
                    Catch ex As Exception
                        Throw
                    End Try
                    Exit For
                End If
            Next

            ' Each layout value is written only when the argument holds something, and only if the
            ' manager has a field found by that name. A missing field is skipped silently.
            If Not CreateNoteEventArgs.NoteText Is Nothing Then
                Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Note", entitymanager)
                If Not fd Is Nothing Then CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CreateNoteEventArgs.NoteText)
            End If

            ' Comparing with Nothing converts Nothing to the type's default value. An empty Color,
            ' or a number equal to zero, is therefore treated as unset and never written.
            If CreateNoteEventArgs.BackColor <> Nothing Then
                Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", entitymanager)
                ' Colours are stored as ARGB integers, not as Color values.
                If Not fd Is Nothing Then CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CreateNoteEventArgs.BackColor.ToArgb)
            End If

            If CreateNoteEventArgs.BackColorGradient <> Nothing Then
                Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", entitymanager)
                If Not fd Is Nothing Then CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CreateNoteEventArgs.BackColorGradient.ToArgb)
            End If

            If CreateNoteEventArgs.Width <> Nothing Then
                Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", entitymanager)
                If Not fd Is Nothing Then CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CreateNoteEventArgs.Width)
            End If

            If CreateNoteEventArgs.Height <> Nothing Then
                Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", entitymanager)
                If Not fd Is Nothing Then CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CreateNoteEventArgs.Height)
            End If

            If CreateNoteEventArgs.Top <> Nothing Then
                Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", entitymanager)
                If Not fd Is Nothing Then CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CreateNoteEventArgs.Top)
            End If

            If CreateNoteEventArgs.Left <> Nothing Then
                Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", entitymanager)
                If Not fd Is Nothing Then CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CreateNoteEventArgs.Left)
            End If

            ' Links must be set before the template loop below, because that loop reads the linked
            ' contacts, companies and groups back from the record.
            If Not cContactList Is Nothing Then subentityitem.SetContacts(cContactList)
            If Not cCompanyList Is Nothing Then subentityitem.SetCompanies(cCompanyList)
            If Not cGroupList Is Nothing Then subentityitem.SetGroups(cGroupList)
            ' Opportunities are set through the late-bound Current, which is the new record after
            ' the positioning above.
            If Not cOpportunityList Is Nothing Then entitybindingsource.Current.SetOpportunities(cOpportunityList)

            ' check for special characters and replace with values
            For Each fd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In CType(entitymanager, CustomEntityManager(Of CustomSubEntityGallanex)).GetCustomEntityFieldDescriptors
                Try
                    ' Any field whose value starts with "<TBL_CONTACT.", "<TBL_COMPANY.",
                    ' "<TBL_GROUP." or "<TBL_OPPORTUNITY." is a template. For example,
                    ' "<TBL_CONTACT.City>" becomes "City" after the prefix and every ">" are
                    ' removed, and the field takes that value from the first linked record.
                    ' With no linked record of that kind the field is emptied. Any other error is
                    ' swallowed for that field alone, and the loop moves on.
                    Dim sv As String = CStr(CType(fd, MutableEntityFieldDescriptor).GetValue(subentityitem)) ' SUBENTITY FIELD
                    ' Fields with no value are skipped. The value read here stays fixed for this
                    ' field, even after a branch below overwrites the field.
                    If Not sv Is Nothing Then


                        ' The four prefix checks are separate Ifs, but the prefixes differ, so at
                        ' most one branch matches a given value.
                        If sv.ToString.StartsWith("<TBL_CONTACT.") Then
                            Dim sfd As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                            ' Every ">" is removed, not only the closing one, before the name is
                            ' looked up in any of its forms. If no contact field matches, the
                            ' field keeps its template text unchanged.
                            sfd = Contacts.GetContactFieldDescriptorByANY(sv.Replace("<TBL_CONTACT.", "").Replace(">", ""), HostFramework)
                            If Not sfd Is Nothing Then ' CHECK FOR EMPTY FIELDDESCRIPTOR
                                ' AndAlso keeps index 0 from being read when the record has no
                                ' linked contacts. A linked contact whose field is empty also
                                ' leads to the empty-string branch.
                                If subentityitem.GetContacts(Nothing).Count > 0 AndAlso Not CType(sfd, MutableEntityFieldDescriptor).GetValue(subentityitem.GetContacts(Nothing)(0)) Is Nothing Then
                                    CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CType(sfd, MutableEntityFieldDescriptor).GetValue(subentityitem.GetContacts(Nothing)(0)).ToString()) ' PARENT ENTITY FIELD DATA
                                Else
                                    CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, String.Empty)
                                End If
                            End If
                        End If

                        If sv.ToString.StartsWith("<TBL_COMPANY.") Then
                            Dim sfd As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                            ' Same rule as the contact branch. An unknown company field name
                            ' leaves the template text in place.
                            sfd = Companies.GetCompanyFieldDescriptorByANY(sv.Replace("<TBL_COMPANY.", "").Replace(">", ""), HostFramework)
                            If Not sfd Is Nothing Then ' CHECK FOR EMPTY FIELDDESCRIPTOR
                                If subentityitem.GetCompanies(Nothing).Count > 0 AndAlso Not CType(sfd, MutableEntityFieldDescriptor).GetValue(subentityitem.GetCompanies(Nothing)(0)) Is Nothing Then
                                    CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CType(sfd, MutableEntityFieldDescriptor).GetValue(subentityitem.GetCompanies(Nothing)(0)).ToString()) ' PARENT ENTITY FIELD DATA
                                Else
                                    CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, String.Empty)
                                End If
                            End If
                        End If

                        If sv.ToString.StartsWith("<TBL_GROUP.") Then
                            Dim sfd As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                            ' Same rule again for groups. The first linked group supplies the
                            ' value.
                            sfd = Groups.GetGroupFieldDescriptorByANY(sv.Replace("<TBL_GROUP.", "").Replace(">", ""), HostFramework)
                            If Not sfd Is Nothing Then ' CHECK FOR EMPTY FIELDDESCRIPTOR
                                If subentityitem.GetGroups(Nothing).Count > 0 AndAlso Not CType(sfd, MutableEntityFieldDescriptor).GetValue(subentityitem.GetGroups(Nothing)(0)) Is Nothing Then
                                    CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CType(sfd, MutableEntityFieldDescriptor).GetValue(subentityitem.GetGroups(Nothing)(0)).ToString()) ' PARENT ENTITY FIELD DATA
                                Else
                                    CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, String.Empty)
                                End If
                            End If
                        End If

                        If sv.ToString.StartsWith("<TBL_OPPORTUNITY.") Then
                            Dim sfd As Act.Framework.Opportunities.OpportunityFieldDescriptor = Nothing
                            ' Opportunity lookup by any name form. An unknown name leaves the
                            ' template text in place.
                            sfd = Opportunities.GetOpportunityFieldDescriptorByANY(sv.Replace("<TBL_OPPORTUNITY.", "").Replace(">", ""), HostFramework)
                            If Not sfd Is Nothing Then ' CHECK FOR EMPTY FIELDDESCRIPTOR
                                If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                                    ' The value comes from the cOpportunityList argument, not from
                                    ' the record's linked opportunities.
                                    Dim r As OpportunityList = cOpportunityList
                                    Try
                                        ' The raw value is written without ToString. A Nothing or
                                        ' empty list makes r(0) throw, which empties the field.
                                        CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, CType(sfd, MutableEntityFieldDescriptor).GetValue(r(0))) ' PARENT ENTITY FIELD DATA
                                    Catch ex As Exception
                                        CType(fd, MutableEntityFieldDescriptor).SetValue(subentityitem, String.Empty)
                                    End Try
                                End If

                            End If

                        End If

                    End If
                Catch ex As Exception

                End Try
            Next


            ' With OpenNote the form is shown and opened on the new record. Without it, the record
            ' is only saved.
            If CreateNoteEventArgs.OpenNote = True Then

                ' The form is built with Nothing as its icon, and with the grid and preferences
                ' passed into this method.
                Dim SubEntityEditForm As New frmSubEntityItemEditSmartNotes(HostFramework, _
                                                                EntityViewMode, _
                                                                EntityTabMode, _
                                                                entityname, _
                                                                entitymanager, _
                                                                entitybindingsource, _
                                                                subentityitem, _
                                                                parententitymanager, _
                                                                parententityitem, _
                                                                cGridex, _
                                                                PreferencesEntity, _
                                                                PreferencesDIT, _
                                                                Nothing, _
                                                                -1, _
                                                                PreferencesSNFA)

                ' Modeless path. The form is shown, no Update is made here, and the method goes on
                ' to return the new record.
                If ShowDialog = False Then
                    SubEntityEditForm.ShowEntity()
                Else
                    ' Dialog path. The new record is saved and returned only on OK; any other
                    ' result returns Nothing.
                    If SubEntityEditForm.ShowEntityDialog = Windows.Forms.DialogResult.OK Then
                        subentityitem.Update()
                        Return subentityitem
                    Else
                        Return Nothing
                    End If
                End If

            Else
                ' Saves the new record through the late-bound Current, which still points at it
                ' after AddNew and the positioning.
                entitybindingsource.Current.Update()
            End If

            Return subentityitem

        Catch ex As Exception
            ' Any exception outside the per-field template handling is logged here, and the method
            ' then returns Nothing.
            LogError.Write(ex, "MartNotes:NewSubEntityItem")

        End Try

        Return Nothing

    End Function

#End Region

End Class
