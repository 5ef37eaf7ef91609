' Shows pickers that let the user choose the contacts, groups, companies or opportunities linked
' to a custom sub-entity record, preselecting what the record already holds, and reads one field
' of a parent custom entity record by its alias. Each picker function returns the dialog's
' selection on OK and Nothing on any other result, so callers can treat Nothing as a cancel. The
' contact picker can limit its source list to the contacts of the record's companies. Activated
' handlers widen the picker grid with business columns, and in company mode they add an All
' Contacts button. That button closes the dialog with Abort, and the picker function answers by
' reopening it over every contact. The parent lookup filters the parent entity manager by ID,
' loads every field, and returns the first non-empty value whose alias matches, turning long text
' from RTF into plain text.
Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Utilities
Imports Act.UI
Imports Act.UI.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.ImportExport
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports System.Reflection
Imports System.Windows.Forms
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ExchangeProperties
Imports System.ComponentModel
Imports bc = bcParser.NET.Parser
Imports Gallanex.Common.Classes.MigrateProperties

Partial Public Class CustomSubEntity

  ''' <summary>
  ''' Returns the chosen contacts, or Nothing when the dialog ends without OK. UseExtendedPickerFrom
  ''' takes precedence over the other flags. Otherwise OpenPickerCompanyContacts restricts the
  ''' source list to the record's company contacts plus its already linked contacts. In that mode an
  ''' Abort result reopens a plain picker over every contact with the same preselection.
  ''' </summary>
  Public Shared Function GetContactsfromPicker(ByVal HostApplication As Act.UI.ActApplication, _
                                                ByVal HostFramework As Act.Framework.ActFramework, _
                                      ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, _
                                      ByVal sEntityName As String, _
                                      ByVal UseExtendedPickerFrom As Boolean, _
                                      ByVal OpenPickerEmpty As Boolean, _
                                      ByVal OpenPickerCompanyContacts As Boolean) As Act.Framework.Contacts.ContactList

    Try

      Dim oContactList As ContactList = Nothing
      ' With OpenPickerEmpty, every picker opens with nothing selected.
      If Not cCustomSubEntityGallanex Is Nothing AndAlso Not OpenPickerEmpty Then
        ' These contacts seed the preselection of every picker opened below, including the retry
        ' after Abort. With a Nothing record they stay Nothing and nothing is preselected.
        oContactList = cCustomSubEntityGallanex.GetContacts()
      End If
#Region " Validate picker option "
      ' validate picker option
      If UseExtendedPickerFrom Then
        ' This branch returns on every outcome, so nothing below runs when the extended picker is
        ' used.
        Dim oContactPicker As New frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.CONTACT, sEntityName, Nothing, True, GallanexEnumorators.HostApplicationType.CUSTOMERPORTAL)

        If Not oContactList Is Nothing Then
          oContactPicker.SelectedContactList = oContactList
        End If
        Try
        ' HostApplication is passed as the dialog owner. Only OK returns the selection.
        If oContactPicker.ShowDialog(HostApplication) = DialogResult.OK Then
          Return oContactPicker.SelectedContactList
        Else
          Return Nothing
        End If
        Finally
          ' In VB the returned value is evaluated before Finally runs, so SelectedContactList is
          ' read before the form is disposed.
          oContactPicker.Dispose()
        End Try
      End If
#End Region
#Region " Formats picker Layout. "

      ' format picker layout

      Dim oLastNameViewDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
      ' Sorting is by last name, then first name, both ascending. The same criteria order the
      ' all-contacts list in both fallback branches and in the Abort retry.
      Dim oFirstNameViewDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
      Dim oSortCriteria As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria() { _
        New Act.Shared.Collections.SortCriteria(oLastNameViewDescriptor, ListSortDirection.Ascending), _
        New Act.Shared.Collections.SortCriteria(oFirstNameViewDescriptor, ListSortDirection.Ascending)}
#End Region

      Dim oformPicker As Act.UI.Contacts.ContactPickerDialog = Nothing

      If OpenPickerCompanyContacts Then
        ' If the checkbox for picker is ticked set company dialog, otherwise set default picker dialog
        If Not cCustomSubEntityGallanex Is Nothing AndAlso Not cCustomSubEntityGallanex.GetCompanies() Is Nothing Then
          ' oContacList (without the t) holds the company-based source list, while oContactList
          ' holds the preselection. The two names differ by one letter.
          Dim oContacList As ContactList = Nothing

          ' get each company contacts selected in the company picker and add them to the oCompanyContacts array.
          Dim oCompanyList As CompanyList = Nothing
          Dim oCompany As Company
          Dim oCompanyContact As Contact
          Dim oCompanyContacts() As System.Guid
          Dim i As Integer = 0
          Dim iLocC As Integer = 0

          oCompanyList = cCustomSubEntityGallanex.GetCompanies()

          ' The first pass only counts, so the array can be sized once. For example, two companies
          ' with 3 and 2 contacts give i = 5 and indexes 0 to 4. With no contacts, i = 0 and ReDim
          ' to -1 yields an empty array.
          For Each oCompany In oCompanyList
            i = i + oCompany.GetContacts.Count
          Next
          ' resize the contact ID array
          ReDim oCompanyContacts(i - 1)

          iLocC = 0
          ' The second pass fills the slots in the same order. It needs each company's GetContacts
          ' to return the same count as in the counting pass, or iLocC runs past the end of the
          ' array.
          For Each oCompany In oCompanyList
            For Each oCompanyContact In oCompany.GetContacts
              oCompanyContacts(iLocC) = oCompanyContact.ID
              iLocC = iLocC + 1
            Next
          Next
          ' add the contacts already selected that are not in the company contacts
          If Not oContactList Is Nothing Then
            ' Previously linked contacts outside these companies are appended, so they stay in the
            ' source list and can remain selected. Only these appended IDs are checked against the
            ' array, so a contact belonging to two of the companies is listed twice.
            Dim blnpkID As Boolean = False
            For Each oContact As Act.Framework.Contacts.Contact In oContactList
              blnpkID = False
              For Each item As System.Guid In oCompanyContacts
                If item = oContact.ID Then
                  blnpkID = True
                  Exit For
                End If
              Next
              If blnpkID = False Then
                ' Each kept contact grows the array by one slot, and every grow copies it. For
                ' example, Length 5 becomes 6 and the new ID lands at index 5.
                ReDim Preserve oCompanyContacts(oCompanyContacts.Length)
                oCompanyContacts(oCompanyContacts.Length - 1) = oContact.ID

              End If
            Next
          End If
          ' build the contact list from company ids
          oContacList = HostFramework.Contacts.GetContactsByID(Nothing, oCompanyContacts)
          ' The company-based list becomes the source, and the record's current contacts become
          ' the preselection.
          oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, oContacList, oContactList)
        Else

          ' handle null company contact selection Or thre empty comapnyContacts error
          oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(oSortCriteria), oContactList)
          ' Company mode without a record or companies falls back to every contact. Both Activated
          ' handlers are then attached: this one here and the button one below.
          AddHandler oformPicker.Activated, AddressOf oformPicker_Activated

        End If

        ' This is attached in both company branches, so the All Contacts button appears whenever
        ' company mode is on.
        AddHandler oformPicker.Activated, AddressOf oformPicker_ActivatedWithButton
      Else

        ' In the default mode the picker shows every contact with the extra columns but no All
        ' Contacts button.
        oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(oSortCriteria), oContactList)
        AddHandler oformPicker.Activated, AddressOf oformPicker_Activated


      End If

      oformPicker.SelectedContactRequired = True
      oformPicker.Text = "Select " & sEntityName
      Dim oResult As DialogResult = oformPicker.ShowDialog()
      Dim oSelectedContacts As ContactList = Nothing
      ' SelectedContacts is read before Dispose. The result is kept in oResult so it can still be
      ' tested after the form is disposed.
      If oResult = DialogResult.OK Then oSelectedContacts = oformPicker.SelectedContacts
      oformPicker.Dispose()

      If oResult = DialogResult.OK Then
        Return oSelectedContacts
      ElseIf oResult = DialogResult.Abort Then
        ' Abort is raised by btnAllContacts_Click. The retry lists every contact with the original
        ' preselection and attaches no Activated handler, so it has neither the extra columns nor
        ' the button. Any result other than OK returns Nothing.
        oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(oSortCriteria), oContactList)
        If oformPicker.ShowDialog() = DialogResult.OK Then oSelectedContacts = oformPicker.SelectedContacts
        oformPicker.Dispose()
        Return oSelectedContacts
      Else
        ' Cancel, the close box and every other result give Nothing.
        Return Nothing
      End If


    Catch ex As Exception
      Throw ex

    End Try
  End Function
  ''' <summary>
  ''' Activated handler for company mode. It adds business address, phone, email and category
  ''' columns to the data source of the form's listFromGrid control, plus an All Contacts button.
  ''' The handler stays attached, so the btnAllContacts check makes every later activation do
  ''' nothing.
  ''' </summary>
  Public Shared Sub oformPicker_ActivatedWithButton(ByVal sender As Object, ByVal e As System.EventArgs)

    Try
      ' oList is typed Object, so DataSource is bound at run time. The control's DataSource must
      ' be a ContactList for the casts below to succeed.
      Dim oList As Object = ACTAPPFunctions.FindControlByName("listFromGrid", sender)
      If Not CommonPlugin.ACTAPP Is Nothing AndAlso ACTAPPFunctions.FindControlByName("btnAllContacts", sender) Is Nothing Then

        Dim oDestination As ActFramework = CommonPlugin.ACTFM

        ' Each descriptor is added only when the framework returns one, so a missing field simply
        ' leaves out that column while the others are still added.
        Dim oTemplateContactFieldDescriptor1 As Act.Framework.Contacts.ContactFieldDescriptor = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
        If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

        oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
        If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

        oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
        If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

        oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
        If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

        oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
        If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

        oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
        If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

        oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
        If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

        oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
        If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

        ' Errors while building the button are caught and only their message is kept. The columns
        ' added above remain even if the button fails.
        Try
          Dim btnFilterButton As New Button
          ' Check none exists
          If ACTAPPFunctions.FindControlByName("btnAllContacts", sender) Is Nothing Then
            btnFilterButton.Name = "btnAllContacts"
            btnFilterButton.Text = "All Contacts"
            btnFilterButton.Width = 100
            btnFilterButton.Height = 24
            ' The button is placed at a fixed point in the dialog's client coordinates, 260 px
            ' from the left and 364 px from the top, and is 100 by 24 px.
            btnFilterButton.Location = New System.Drawing.Point(260, 364)
            ' btnAllContacts_Click is an instance method, so a new CustomSubEntity supplies the
            ' delegate target. The handler reads only its sender, so that instance carries no
            ' needed state.
            Dim oClass As New CustomSubEntity()

            AddHandler btnFilterButton.Click, AddressOf oClass.btnAllContacts_Click

            CType(sender, Form).Controls.Add(btnFilterButton)

          End If


        Catch ex As Exception
          Dim sError As String = ex.Message
        End Try

      End If

    Catch ex As Exception

      Throw ex

    End Try

  End Sub
  ''' <summary>
  ''' Ends the owning picker with DialogResult.Abort, which GetContactsfromPicker reads as a request
  ''' to reopen over every contact. Setting DialogResult on a modal form already ends ShowDialog,
  ''' and Close follows.
  ''' </summary>
  Public Sub btnAllContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try

      CType(sender, Button).FindForm.DialogResult = DialogResult.Abort
      CType(sender, Button).FindForm.Close()

    Catch ex As Exception
      Throw ex
    End Try

  End Sub
  ''' <summary>
  ''' Preselects the record's groups in frmSelectGroupCompany and returns the edited selection on
  ''' OK, or Nothing otherwise. A Nothing record opens with no preselection.
  ''' </summary>
  Public Shared Function GetGroupsFromPicker(ByVal HostFramework As ActFramework, _
                                      ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, _
                                      ByVal sEntityName As String _
                                      ) As GroupList
    Try
      Dim oGroupList As GroupList = Nothing
      If Not cCustomSubEntityGallanex Is Nothing Then
        oGroupList = cCustomSubEntityGallanex.GetGroups()

      End If
      'Shorlist the group target selection list
      Dim oformPicker As New frmSelectGroupCompany(HostFramework, sEntityName)
      oformPicker.SelectedGroups = oGroupList

      ' GetCompaniesFromPicker uses the same form class with EntityType.Companies.
      oformPicker.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups

      If oformPicker.ShowDialog() = DialogResult.OK Then

        Return oformPicker.SelectedGroups
      Else
        Return Nothing
      End If
    Catch ex As Exception

      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Mirrors GetGroupsFromPicker for companies: preselects the record's companies and returns the
  ''' selection only on OK.
  ''' </summary>
  Public Shared Function GetCompaniesFromPicker(ByVal HostFramework As ActFramework, _
                                    ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, _
                                    ByVal sEntityName As String _
                                    ) As CompanyList

    Try
      Dim oCompaniesList As CompanyList = Nothing
      If Not cCustomSubEntityGallanex Is Nothing Then
        oCompaniesList = cCustomSubEntityGallanex.GetCompanies()
      End If

      'Shorlist the company target selection list
      Dim oformPicker As New frmSelectGroupCompany(HostFramework, sEntityName)
      oformPicker.SelectedCompanies = oCompaniesList

      oformPicker.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies

      If oformPicker.ShowDialog() = DialogResult.OK Then

        Return oformPicker.SelectedCompanies
      Else
        Return Nothing
      End If
    Catch ex As Exception

      Throw ex
    End Try
  End Function
  ''' <summary>
  ''' Gets Opportunities from picker.. 
  ''' </summary>
  Public Shared Function GetOpportunitiesFromPicker(ByVal HostFramework As ActFramework, _
                                      ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, _
                                      ByVal sEntityName As String _
                                      ) As OpportunityList

    Try
      Dim oOpportunitiesList As OpportunityList = Nothing
      If Not cCustomSubEntityGallanex Is Nothing Then
        If Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
          ' CallByName looks up GetOpportunities by name at run time and passes one argument: an
          ' array holding a single ascending sort on TBL_OPPORTUNITY.NAME, whose descriptor is
          ' fetched through the Groups manager.
          oOpportunitiesList = DirectCast(CallByName(cCustomSubEntityGallanex, "GetOpportunities", CallType.Method, New Object() {New Act.Shared.Collections.SortCriteria() _
             {New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.NAME", _
            True), System.ComponentModel.ListSortDirection.Ascending)}}), OpportunityList)
        End If
      End If
      'Shorlist the opportunities target selection list
      Dim oformPicker As New frmSelectOpportunities(CommonPlugin.ACTAPP, HostFramework)
      ' A Nothing list here means no preselection, whether the record was Nothing or the version
      ' test failed.
      oformPicker.SelectedOpportuinities = oOpportunitiesList

      If oformPicker.ShowDialog() = DialogResult.OK Then

        Return oformPicker.SelectedOpportuinities
      Else
        Return Nothing
      End If
    Catch ex As Exception

      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Resolves the parent entity type by name, gets its sub-entity manager, and delegates to the
  ''' manager overload. Returns Nothing when either step finds nothing. Throw rethrows while keeping
  ''' the original stack.
  ''' </summary>
  Public Shared Function GetValueFromParent(ByVal HostFramework As Act.Framework.ActFramework, _
                                            ByVal sAliasName As String, _
                                            ByVal sParentEntityName As String, _
                                            ByVal sParentEntityID As String, _
                                            cSubEntityItem As CustomSubEntityGallanex, _
                                            ByVal RTFBox As RichTextBox) As Object

    Try
      Dim oCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
      Dim oParentCustomEntityManger As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

      oCustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sParentEntityName)
      If Not oCustomEntityDescriptor Is Nothing Then
        oParentCustomEntityManger = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oCustomEntityDescriptor)
      End If
      If Not oParentCustomEntityManger Is Nothing Then
        Return GetValueFromParent(sAliasName, oParentCustomEntityManger, sParentEntityID, cSubEntityItem, RTFBox)
      Else
        Return Nothing
      End If

    Catch ex As Exception

      Throw

    End Try

  End Function
  ''' <summary>
  ''' Returns the value of the first field on parent record sParentEntityID whose alias equals
  ''' sAliasName, ignoring case. Returns Nothing when nothing matches or any step fails. The manager
  ''' must expose fields aliased ParentEntityID and ParentEntityName, otherwise no lookup is made.
  ''' </summary>
  Public Shared Function GetValueFromParent(ByVal sAliasName As String, _
                                            ByVal cParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                            ByVal sParentEntityID As String, _
                                            cSubEntityItem As CustomSubEntityGallanex, _
                                            ByVal RTFBox As RichTextBox) As Object
    Dim oEntity_ID_FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
    Dim oParentEntityNameFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
    Dim oParentEntity As CustomSubEntityGallanex
    Dim oCustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing

    oEntity_ID_FieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", cParentEntityManager)
    oParentEntityNameFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", cParentEntityManager)
    If Not oEntity_ID_FieldDescriptor Is Nothing And Not oParentEntityNameFieldDescriptor Is Nothing Then
      If Not cParentEntityManager Is Nothing Then
        Dim oSortCriteria As Act.Shared.Collections.SortCriteria() = Nothing
        Dim oFilterCriteria(0) As Act.Framework.IFilterCriteria

        Try
          ' A malformed ID throws here. The Catch below logs that error and every other one,
          ' including the rethrow inside the loop, and any failure returns Nothing.
          Dim oParentEntityID As New Guid(sParentEntityID)

          ' FilterCriteria - returns filter criteria whose value is the same type as the specified field descriptor type.
          oFilterCriteria(0) = FilterCriteria(cParentEntityManager, "ID", Act.Framework.ComparisonFilterCriteria.Operation.Equal, New Guid(sParentEntityID))

          ' No sort order is passed. The ID filter narrows the list to the requested record.
          oCustomEntityList = GetEntityList(cParentEntityManager, oSortCriteria, oFilterCriteria)
          ' Check if we have a parent entity list
          If Not oCustomEntityList Is Nothing Then

            ' Every field descriptor of the manager is added, so the alias search below can read
            ' any field from the loaded record.
            For Each oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In cParentEntityManager.GetCustomEntityFieldDescriptors
              oCustomEntityList.FieldDescriptors.Add(oFieldDescriptor)
            Next
            ' Loop through the entities within the entity list
            For Each oParentEntity In oCustomEntityList
              ' The comparison uses Guid.ToString, which is lowercase with hyphens and no braces,
              ' so sParentEntityID must arrive in that form. For example, an uppercase or braced
              ' ID parses above but never matches here, and the method returns Nothing.
              If oParentEntity.ID.ToString = sParentEntityID Then
                For Each item As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In oCustomEntityList.FieldDescriptors
                  Try

                    ' A Nothing sAliasName throws here and ends in the logged Nothing. A matching
                    ' field with no value is skipped, and the search moves on to later
                    ' descriptors.
                    If Not item.Alias Is Nothing AndAlso item.Alias.ToUpper = sAliasName.ToUpper AndAlso Not item.GetValue(oParentEntity) Is Nothing Then

                      ' Long text fields hold RTF, so they are converted to plain text through the
                      ' caller's RichTextBox before being returned. Other types are returned as
                      ' stored.
                      If item.ACTFieldType = Database.FieldDataType.LongText Then
                        Return RTF.ConvertRTFtoTXT(CStr(item.GetValue(oParentEntity)), RTFBox)
                      Else
                        Return item.GetValue(oParentEntity)

                      End If

                    End If
                  Catch ex As Exception
                    Throw
                  End Try

                Next
              End If
            Next
          End If
        Catch ex As Exception
          LogError.Write(ex, "GetValueFromParent")
        End Try
      End If
    End If

    ' Reached when either alias field is missing, no record or field matches, or an error was
    ' logged.
    Return Nothing
  End Function
  ''' <summary>
  ''' Activated handler for the default and fallback pickers. It adds the same eight business
  ''' columns as oformPicker_ActivatedWithButton but no button.
  ''' </summary>
  Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Activated fires again each time the dialog regains focus; the columns are added once.
    RemoveHandler CType(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated
    ' This handler has no Try, so a failed control lookup or cast raises straight out of the
    ' Activated event.
    Dim oList As Object = ACTAPPFunctions.FindControlByName("listFromGrid", sender)

    If Not CommonPlugin.ACTAPP Is Nothing Then

      Dim oDestination As ActFramework = CommonPlugin.ACTFM
      'Add Elements to the list, so you can access to some other data
      Dim oTemplateContactFieldDescriptor1 As Act.Framework.Contacts.ContactFieldDescriptor

      oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
      If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

      oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
      If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

      oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
      If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

      oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
      If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

      oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
      If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

      oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
      If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

      oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
      If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)

      oTemplateContactFieldDescriptor1 = oDestination.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
      If Not oTemplateContactFieldDescriptor1 Is Nothing Then CType(oList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oTemplateContactFieldDescriptor1)
    End If

  End Sub

End Class
