' Edits existing smart-note sub-entity items and creates new ones, showing them in
' frmSubEntityItemEditSmartNotes either modelessly or as a modal dialog. The two short entry
' points rebuild missing preference objects from the user's Personal folder and the workgroup
' path. They wrap the list from GetCustomSubEntityAsCustomEntityList in a new BindingSource with a
' fresh GridEX, then hand off to the full SmartNoteItemEdit or to SubEntityItemAdd.
' SubEntityItemAdd adds an item through the binding source and fills note fields from
' CreateNoteEventArgs. It then relates the given contacts, companies, groups and opportunities,
' and only after that resolves field placeholders against those relations, so that order must be
' kept. Failures are logged through LogError and returned as False or Nothing.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.Emails
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.Framework.Preferences
Imports Act.Framework.Companies
Imports Act.Framework.Utilities
Imports Act.Framework.Groups
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports System.Reflection
Imports Gallanex.Common.Utilities


''' <summary>
''' Holds only Shared methods and keeps no state between calls.
''' </summary>
Public Class SmartNotes

#Region " Public Shared Functions "
    ' Edits the current selected entity as located in the specified entity's binding source.  
    ' The layout will be derived from the current preference record , or the system layout if 
    ' no custom layout or components are required. 
    Public Overloads Shared Function SmartNoteItemEdit(ByVal HostApplication As Object, _
                                                       ByVal HostFramework As ActFramework, _
                                                       ByVal subentityitem As CustomSubEntityGallanex, _
                                                       ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                       ByVal PreferencesDIT As Preferences_Impact, _
                                                       ByVal PreferencesEntity As Preferences_View, _
                                                       ByVal PreferencesSNFA As Preferences_SmartNotes, _
                                                       ByVal ShowDialog As Boolean) As Object
        Dim NewEntityList As CustomEntityList(Of CustomSubEntityGallanex)
        ' Declared As Object, so DataSource is set late-bound, and the value is converted to
        ' BindingSource only when it is passed to the full overload.
        Dim bs As Object
        Dim cGridEx As Janus.Windows.GridEX.GridEX

        'Bring up the preferences
        If PreferencesDIT Is Nothing Or PreferencesEntity Is Nothing Then
            ' If either preference object is missing, both are rebuilt. Because the parameters are
            ' ByVal, the new objects are used only inside this call and never reach the caller.
            Dim sDITPath As String
            Dim sSNFAPath As String


            sDITPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"
            sSNFAPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()

            ' Intialise the Impact Preference Class 
            PreferencesDIT = New Preferences_Impact(sDITPath, sSNFAPath, HostFramework.CurrentDatabase)
            ' The IIf just yields the SharedPreferences flag, since CBool("TRUE") is True. The
            ' view preferences are keyed by the managed entity's name.
            PreferencesEntity = New Preferences_View(sDITPath, sSNFAPath, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(PreferencesDIT.SharedPreferences = CBool("TRUE"), True, False), String.Empty)


        End If

        'GetData
        NewEntityList = Nothing
        ' This list becomes the binding source's data, and the full overload searches it for
        ' subentityitem's ID to set the position.
        NewEntityList = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)

        'Need to fil Binding Source
        bs = New BindingSource
        bs.DataSource = NewEntityList

        ' There is no host grid on this path, so a new GridEX that is attached to nothing is
        ' passed to the form.
        cGridEx = New Janus.Windows.GridEX.GridEX

        ' Opens the item in the default view with no tabs, no parent manager or item and no icon.
        ' The Boolean result is returned as Object.
        Return SmartNoteItemEdit(HostApplication, _
                                 HostFramework, _
                                 GallanexEnumorators.EntityViewMode.DefaultView, _
                                 GallanexEnumorators.EntityTabMode.NoTabs, _
                                 subentityitem, Nothing, Nothing, _
                                 entitymanager.ManagedEntity.Name, _
                                 entitymanager, _
                                 bs, _
                                 cGridEx, _
                                 PreferencesEntity, _
                                 PreferencesDIT, _
                                 PreferencesSNFA, _
                                 Nothing, _
                                 ShowDialog)
    End Function


    ''' <summary>
    ''' Returns True only when the dialog closes with OK and the binding source has a current item,
    ''' which is then saved. The modeless path, Cancel and any exception all return False.
    ''' </summary>
    Public Overloads Shared Function SmartNoteItemEdit(ByVal HostApplication As Object, _
ByVal HostFramework As ActFramework, _
ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
ByVal subentityitem As CustomSubEntityGallanex, _
ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
ByVal parententityitem As CustomSubEntityGallanex, _
ByVal entityname As String, _
ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
ByVal entitybindingsource As BindingSource, _
ByVal gridex As Janus.Windows.GridEX.GridEX, _
ByVal prefsEntityView As Preferences_View, _
ByVal prefsToolkit As Preferences_Impact, _
 ByVal PreferencesSNFA As Preferences_SmartNotes, _
ByVal entityIcon As Icon, _
ByVal ShowDialog As Boolean) As Boolean

        Try

            Dim frmEdit As frmSubEntityItemEditSmartNotes

            Dim i As Integer
            ' A linear search by Guid over the late-bound DataSource, which must expose Count and
            ' items with an ID. For example, if the item is third in the list, Position becomes 2.
            ' If the item is not found, the position is left unchanged and the form opens on
            ' whatever item is current.
            For i = 0 To entitybindingsource.DataSource.Count - 1
                If subentityitem.ID = CType(entitybindingsource.DataSource(i).ID, Guid) Then
                    Try
                        entitybindingsource.Position = i
                    Catch ex As Exception
                        ' The rethrow reaches the outer Catch, which logs the error and returns
                        ' False.
                        Throw
                    End Try
                    Exit For
                End If
            Next i

            frmEdit = Nothing
            ' The view preferences come before the toolkit preferences here, which is the reverse
            ' of the order the add path uses for its own form call.
            frmEdit = New frmSubEntityItemEditSmartNotes(HostApplication, _
                                            HostFramework, _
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
                                            -1, PreferencesSNFA)

            If ShowDialog = False Then
                ' In modeless mode the item is saved before the form is shown, and the method then
                ' returns False because there is no dialog result to report.
                subentityitem.Update()
                frmEdit.ShowEntity()

            Else

                If frmEdit.ShowEntityDialog = DialogResult.OK Then

                    Dim newSE As CustomSubEntityGallanex
                    ' Saves whichever item is current in the binding source when the dialog
                    ' closes, so if the user moved to another record, that record is the one
                    ' updated.
                    newSE = DirectCast(entitybindingsource.Current, CustomSubEntityGallanex)
                    If IsNothing(newSE) = False Then
                        newSE.Update()


                        Return True
                    End If
                    ' If no new item was created, then no update required
                Else
                    ' Cancel or any result other than OK returns False without saving.
                    Return False
                End If

            End If

        Catch ex As Exception

            ' The exception is logged and not rethrown, so control falls through to the final
            ' Return False.
            LogError.Write(ex, "SmartNote:SmartNoteItemEdit")

        End Try

        Return False


    End Function

    'Binding source not used, pass in a new list
    Public Overloads Shared Function SmartNoteItemAdd(ByVal HostApplication As Act.UI.ActApplication, _
                                                      ByVal HostFramework As ActFramework, _
                                                      ByVal subentityitem As CustomSubEntityGallanex, _
                                                      ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                      ByVal cContactList As Act.Framework.Contacts.ContactList, _
                                                      ByVal cCompanyList As Act.Framework.Companies.CompanyList, _
                                         ByVal cGroupList As Act.Framework.Groups.GroupList, _
                                         ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                                          ByVal PreferencesDIT As Preferences_Impact, _
                                               ByVal PreferencesEntity As Preferences_View, _
                                                              ByVal PreferencesSNFA As Preferences_SmartNotes, _
                                                                    ByVal ShowDialog As Boolean) As CustomSubEntityGallanex
        Dim NewEntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Dim bs As Object
        Dim cGridEx As Janus.Windows.GridEX.GridEX

        'Bring up the preferences
        If PreferencesDIT Is Nothing Or PreferencesEntity Is Nothing Then
            Dim sDITPath As String
            Dim sSNFAPath As String


            sDITPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"
            sSNFAPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()

            ' Intialise the Impact Preference Class 
            PreferencesDIT = New Preferences_Impact(sDITPath, sSNFAPath, HostFramework.CurrentDatabase)
            PreferencesEntity = New Preferences_View(sDITPath, sSNFAPath, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(PreferencesDIT.SharedPreferences = CBool("TRUE"), True, False), String.Empty)


        End If

        'GetData
        NewEntityList = Nothing
        ' The same list building as the edit entry point, but this binding source receives the new
        ' item that AddNew creates.
        NewEntityList = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)

        'Need to fil Binding Source
        bs = New BindingSource()
        bs.DataSource = NewEntityList

        ' A throwaway grid is passed, so the form has no host grid to refresh.
        cGridEx = New Janus.Windows.GridEX.GridEX

        ' Passes a new, default CreateNoteEventArgs, so note text, colors, size, position and
        ' OpenNote all keep that type's default values. The view mode is DefaultView with no tabs
        ' and there is no parent.
        Return SubEntityItemAdd(HostApplication, _
                                HostFramework, _
                                GallanexEnumorators.EntityViewMode.DefaultView, _
                                GallanexEnumorators.EntityTabMode.NoTabs, _
                                New CreateNoteEventArgs(), _
                                entitymanager.ManagedEntity.Name, _
                                entitymanager, _
                                bs, _
                                Nothing, _
                                Nothing, _
                                cGridEx, _
                                cContactList, _
                                cCompanyList, _
                                cGroupList, _
                                cOpportunityList, _
                                PreferencesDIT, _
                                PreferencesEntity, _
                                PreferencesSNFA, _
                                ShowDialog)

    End Function

    ' Opens the specified sub entity form in "New" mode, so a new item can be added to the parent entity. 
    ' The specified sub entity data source must already be attached to the parent entity items external list, 
    Public Overloads Shared Function SubEntityItemAdd(ByVal HostApplication As Act.UI.ActApplication, _
                                                      ByVal HostFramework As ActFramework, _
                                                      ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                                      ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                                                      ByVal CreateNoteEventArgs As CreateNoteEventArgs, _
                                                      ByVal entityname As String, _
                                                      ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                      ByVal entitybindingsource As BindingSource, _
                                                      ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                      ByVal parententityitem As CustomSubEntityGallanex, _
                                                      ByVal cGridex As Janus.Windows.GridEX.GridEX, _
                                                      ByVal cContactList As Act.Framework.Contacts.ContactList, _
                                                      ByVal cCompanyList As Act.Framework.Companies.CompanyList, _
                                                      ByVal cGroupList As Act.Framework.Groups.GroupList, _
                                                 ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                                         ByVal PreferencesDIT As Preferences_Impact, _
                                                      ByVal PreferencesEntity As Preferences_View, _
                                                             ByVal PreferencesSNFA As Preferences_SmartNotes, _
                                                             ByVal ShowDialog As Boolean) As CustomSubEntityGallanex


        ' Opens the specified sub entity form in a new / add mode. 
        ' The specified sub entity data source must already be attached to the parent entity items external list. 
        Try

            ' Contacts, companies, groups and opportunities are attached to this item before
            ' placeholder fields are resolved from them.
            Dim NewSubEntityItem As CustomSubEntityGallanex


            ' If there are no selections then the sub entity cannot be created 
            If (cContactList Is Nothing) And _
              (cCompanyList Is Nothing) And _
              (cGroupList Is Nothing) And _
              (cOpportunityList Is Nothing) Then
                ' Returns only when all four lists are Nothing. An empty list that is not Nothing
                ' still lets the item be created.
                Return Nothing
            End If

            ' Create the sub entity item, and select it in the binding source
            NewSubEntityItem = DirectCast(entitybindingsource.AddNew, CustomSubEntityGallanex)

            ' Position to current item
            Dim i As Integer
            ' Searches for the new item by ID and sets Position explicitly, so that Current (used
            ' for opportunities and the final save) refers to the new item.
            For i = 0 To entitybindingsource.DataSource.Count - 1
                If NewSubEntityItem.ID = CType(entitybindingsource.DataSource(i).ID, Guid) Then
                    Try
                        entitybindingsource.Position = i
                    Catch ex As Exception
                        Throw
                    End Try
                    Exit For
                End If
            Next i

            ' Set the Note Text
            Dim FieldNew As CustomEntityFieldDescriptor
            ' "Is Nothing = False" means the value is set. If the entity has no field matching
            ' "Note", the text is dropped silently.
            If CreateNoteEventArgs.NoteText Is Nothing = False Then
                FieldNew = CustomSubEntity.GetFieldDescriptorByANYString("Note", entitymanager)
                If FieldNew Is Nothing = False Then
                    ' Set the Field value with what is passed in

                    FieldNew.SetValue(NewSubEntityItem, CreateNoteEventArgs.NoteText)

                End If
            End If

            ' Set the BackColor
            If CreateNoteEventArgs.BackColor <> Nothing Then
                ' The color is compared with the default Color value and, when set, stored as an
                ' ARGB integer in the NoteColor1 field.
                FieldNew = CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", entitymanager)
                If FieldNew Is Nothing = False Then
                    ' Set the Field value with what is passed in
                    FieldNew.SetValue(NewSubEntityItem, CreateNoteEventArgs.BackColor.ToArgb)
                End If
            End If

            ' Set the BackColorGradient
            If CreateNoteEventArgs.BackColorGradient <> Nothing Then
                FieldNew = CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", entitymanager)
                If FieldNew Is Nothing = False Then
                    ' Set the Field value with what is passed in
                    FieldNew.SetValue(NewSubEntityItem, CreateNoteEventArgs.BackColorGradient.ToArgb)
                End If
            End If

            ' Set the Width
            If CreateNoteEventArgs.Width <> Nothing Then
                ' Against a numeric field, Nothing means 0, so a width of 0 is never written and
                ' the field keeps its default. The height and position checks below work the same
                ' way.
                FieldNew = CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", entitymanager)
                If FieldNew Is Nothing = False Then
                    ' Set the Field value with what is passed in
                    FieldNew.SetValue(NewSubEntityItem, CreateNoteEventArgs.Width)
                End If
            End If
            ' Set the Height
            If CreateNoteEventArgs.Height <> Nothing Then
                FieldNew = CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", entitymanager)
                If FieldNew Is Nothing = False Then
                    ' Set the Field value with what is passed in
                    FieldNew.SetValue(NewSubEntityItem, CreateNoteEventArgs.Height)
                End If
            End If

            ' Set the Location Top
            If CreateNoteEventArgs.Top <> Nothing Then
                FieldNew = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", entitymanager)
                If FieldNew Is Nothing = False Then
                    ' Set the Field value with what is passed in
                    FieldNew.SetValue(NewSubEntityItem, CreateNoteEventArgs.Top)
                End If
            End If
            'Set Locations Left
            If CreateNoteEventArgs.Left <> Nothing Then
                FieldNew = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", entitymanager)
                If FieldNew Is Nothing = False Then
                    ' Set the Field value with what is passed in
                    FieldNew.SetValue(NewSubEntityItem, CreateNoteEventArgs.Left)
                End If
            End If


            ' Relate the selected items to the new object
            If cContactList Is Nothing = False Then
                ' The relations are set directly on the new item. Opportunities are set through
                ' the binding source's Current instead, which the positioning loop made the new
                ' item.
                NewSubEntityItem.SetContacts(cContactList)
            End If
            If cCompanyList Is Nothing = False Then
                NewSubEntityItem.SetCompanies(cCompanyList)
            End If
            If cGroupList Is Nothing = False Then
                NewSubEntityItem.SetGroups(cGroupList)
            End If
            If cOpportunityList Is Nothing = False Then
                'Relate the selected items to the new object
                entitybindingsource.Current.SetOpportunities(cOpportunityList)
            End If


            'Related should be set by now
            'Get the related entity details
            For Each f As CustomEntityFieldDescriptor In entitymanager.GetCustomEntityFieldDescriptors

                ' Each field's current value is checked for a placeholder such as
                ' "<TBL_CONTACT.Phone>", which is replaced by that field's value from the first
                ' related record. Each field has its own Try, so one failing field does not stop
                ' the rest.
                Try

                    'Read the value to check whether it is a field MAP
                    Dim s As String
                    ' If the value cannot be converted to a string, an exception is thrown and the
                    ' Catch below skips the field.
                    s = CStr(f.GetValue(NewSubEntityItem))

                    ' A field with no value is left as it is.
                    If Not (s Is Nothing) Then

                        'MAP to the contact
                        If s.ToString.StartsWith("<TBL_CONTACT.") Then

                            Dim contactFD As ContactFieldDescriptor
                            contactFD = Nothing
                            ' Removes the prefix and every ">" to get the field name, so
                            ' "<TBL_CONTACT.Phone>" becomes "Phone", which is then looked up by
                            ' any matching name. If no descriptor matches, the placeholder text
                            ' stays in the field.
                            contactFD = Contacts.GetContactFieldDescriptorByANY(s.Replace("<TBL_CONTACT.", "").Replace(">", ""), HostFramework)

                            If Not (contactFD Is Nothing) Then
                                ' The source is the first related contact. With none, or a Nothing
                                ' value, an empty string is written.
                                If NewSubEntityItem.GetContacts(Nothing).Count > 0 AndAlso Not (contactFD.GetValue(NewSubEntityItem.GetContacts(Nothing)(0))) Is Nothing Then
                                    f.SetValue(NewSubEntityItem, DirectCast(contactFD.GetValue(NewSubEntityItem.GetContacts(Nothing)(0)), Object).ToString)
                                Else
                                    f.SetValue(NewSubEntityItem, String.Empty)
                                End If
                            End If

                        End If

                        'MAP to the Companies
                        If s.ToString.StartsWith("<TBL_COMPANY.") Then

                            Dim companyFD As CompanyFieldDescriptor
                            companyFD = Nothing
                            companyFD = Companies.GetCompanyFieldDescriptorByANY(s.Replace("<TBL_COMPANY.", "").Replace(">", ""), HostFramework)

                            If Not (companyFD Is Nothing) Then
                                ' The value is taken from the first related company, and an empty
                                ' string is written when there is none or its value is Nothing.
                                If NewSubEntityItem.GetCompanies(Nothing).Count > 0 AndAlso Not (companyFD.GetValue(NewSubEntityItem.GetCompanies(Nothing)(0))) Is Nothing Then
                                    f.SetValue(NewSubEntityItem, DirectCast(companyFD.GetValue(NewSubEntityItem.GetCompanies(Nothing)(0)), Object).ToString)
                                Else
                                    f.SetValue(NewSubEntityItem, String.Empty)
                                End If
                            End If
                        End If

                        'MAP to the Groups
                        If s.ToString.StartsWith("<TBL_GROUP.") Then

                            Dim groupFD As GroupFieldDescriptor
                            groupFD = Nothing
                            groupFD = Groups.GetGroupFieldDescriptorByANY(s.Replace("<TBL_GROUP.", "").Replace(">", ""), HostFramework)

                            If Not (groupFD Is Nothing) Then
                                ' The value is taken from the first related group, with the same
                                ' fallback to an empty string.
                                If NewSubEntityItem.GetGroups(Nothing).Count > 0 AndAlso Not (groupFD.GetValue(NewSubEntityItem.GetGroups(Nothing)(0))) Is Nothing Then
                                    f.SetValue(NewSubEntityItem, DirectCast(groupFD.GetValue(NewSubEntityItem.GetGroups(Nothing)(0)), Object).ToString)
                                Else
                                    f.SetValue(NewSubEntityItem, String.Empty)
                                End If
                            End If
                        End If

                        'MAP to the Opportunities
                        If s.ToString.StartsWith("<TBL_OPPORTUNITY.") Then

                            Dim OpportunityFD As Act.Framework.Opportunities.OpportunityFieldDescriptor
                            OpportunityFD = Nothing
                            OpportunityFD = Opportunities.GetOpportunityFieldDescriptorByANY(s.Replace("<TBL_OPPORTUNITY.", "").Replace(">", ""), HostFramework)

                            If Not (OpportunityFD Is Nothing) Then
                                If System.Reflection.Assembly.GetEntryAssembly().GetName.Version > New Version(12, 0, 0, 0) Then

                                    ' The value comes from the first opportunity linked to the note.
                                    Dim opportunityList As Act.Framework.Opportunities.OpportunityList = cOpportunityList

                                    Try
                                        ' Reads from the passed cOpportunityList and not from the
                                        ' item's stored relations. If that list is Nothing or
                                        ' empty, an exception is thrown and an empty string is
                                        ' written instead.
                                        f.SetValue(NewSubEntityItem, OpportunityFD.GetValue(opportunityList(0)))
                                    Catch ex As Exception
                                        f.SetValue(NewSubEntityItem, String.Empty)
                                    End Try
                                End If

                            End If
                        End If

                    End If

                Catch ex As Exception
                    'Ignore the error and not with the current field.
                End Try

            Next f

            'If the note is open and we need to open it
            If CreateNoteEventArgs.OpenNote Then

                Dim frmEdit As frmSubEntityItemEditSmartNotes
                frmEdit = Nothing


                ' Unlike the edit path, the entity preferences are passed before the toolkit
                ' preferences here, and no icon is given.
                frmEdit = New frmSubEntityItemEditSmartNotes(HostApplication, _
                                              HostFramework, _
                                              EntityViewMode, _
                                              EntityTabMode, _
                                              entityname, _
                                              entitymanager, _
                                              entitybindingsource, _
                                              NewSubEntityItem, _
                                              parententitymanager, _
                                              parententityitem, _
                                              cGridex, _
                                            PreferencesEntity, _
                                            PreferencesDIT, _
                                            Nothing, _
                                              -1, PreferencesSNFA)


                ' The new note window always opens with this fixed pair of gradient colors,
                ' whatever colors were passed in CreateNoteEventArgs.
                frmEdit.BackColorGradient(Color.FromArgb(253, 253, 203), Color.FromArgb(253, 249, 161))

                ' Show the subentity, but if is not to be shown in modal mode, exit here.
                If ShowDialog = False Then
                    ' In the modeless path this method does not save the item. It falls through
                    ' and returns the new item.
                    frmEdit.ShowEntity()

                Else

                    If frmEdit.ShowEntityDialog = DialogResult.OK Then

                        ' Only on OK is the new item saved and returned.
                        NewSubEntityItem.Update()
                        Return NewSubEntityItem

                    End If
                    ' On Cancel, Nothing is returned, but the item added by AddNew is not removed
                    ' from the binding source here.
                    Return Nothing
                End If


            Else

                ' When the note is not opened, the current item (the new one, because of the
                ' positioning loop) is saved at once.
                entitybindingsource.Current.Update()

            End If


            Return NewSubEntityItem


        Catch ex As Exception
            ' On failure Nothing is returned, even though the item may already have been added to
            ' the binding source.
            LogError.Write(ex, "MartNotes:NewSubEntityItem")
            Return Nothing
        End Try

    End Function

#End Region

End Class
