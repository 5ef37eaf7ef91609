' Displays, and for contacts optionally edits, the values of ACT! records linked to the current
' custom sub-entity in a bound BindingSource. The host first sets ACTTable and ACTField, then
' HostFramework, whose setter reads both to resolve the field descriptor for that table. It then
' sets EntityBindingSource, whose CurrentItemChanged event drives RefreshUI, and EntityManager,
' which triggers a first RefreshUI. RefreshUI works in one of two modes chosen by
' AttachedContacts. In that mode it fills the list with contacts and selects one. Otherwise it
' sets Text to the linked records' values joined with ", ". PopulateDropDown rebuilds the items
' whenever the list opens, and Validating writes Text back to a single linked contact when
' AllowUpdate is on. _Refreshing is shared by RefreshUI and Me_Changed so that a programmatic
' selection is not written back.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.Drawing

Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Shared.Collections

Imports Act.UI

Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities

Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities

Namespace CustomControls
    ''' <summary>
    ''' The Editor attribute names the framework's multiline string editor for design time; the
    ''' other attributes only shape how the designer shows and localizes the control.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.ComboBox)), Category("ACT!"), Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), Localizable(True), Browsable(True), Description("ACT! Table ")>
    Public Class AttachedToDropDown
        Inherits Windows.Forms.ComboBox

        ''' <summary>
        ''' Parameterless signature used by the ButtonClick event.
        ''' </summary>
        Public Delegate Sub CustomEventArgs()

        ''' <summary>
        ''' Shared, so a handler attaches to the type and hears raises from any instance rather than
        ''' from one control.
        ''' </summary>
        Public Shared Event ButtonClick As CustomEventArgs

        ''' <summary>
        ''' Display labels for the standard entities; they keep these defaults unless the
        ''' HostFramework setter finds RenameViewsSwitch set to "TRUE" in the preferences.
        ''' </summary>
        Private _ACTEntityContactText As String = "Contact"
        Private _ACTEntityGroupText As String = "Group"
        Private _ACTEntityCompanyText As String = "Company"
        Private _ACTEntityOpportunityText As String = "Opportunity"
        Private _ACTEntityCustomTableText As String = "CustomTable"
        Private _ACTVerifyContactWhenAdding As Boolean = True

        ''' <summary>
        ''' ACTTable picks the branch in the HostFramework setter, RefreshUI and Validating,
        ''' compared upper-cased against "Company", "Contact", "Group" and "Opportunity"; any other
        ''' value is treated as a custom table. Setting it resolves nothing by itself, so it must be
        ''' set before HostFramework.
        ''' </summary>
        <TypeConverter(GetType(ACTTableTypeConverter))>
        Public Property ACTTable() As String
            Get
                Return _ACTTable
            End Get
            Set(ByVal Value As String)
                _ACTTable = Value

            End Set
        End Property
        ''' <summary>
        ''' Runs on every text change. Outside RefreshUI it only acts in AttachedContacts mode,
        ''' and it replaces the record's contacts with a list built from the selected item alone.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try

                ' _Refreshing is True only while RefreshUI is selecting, so a selection made by
                ' the code is never written back to the record.
                If AttachedContacts AndAlso Not _Refreshing Then

                    If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then

                        ' Example: picking contact X makes the record's contacts exactly [X]. When
                        ' the typed text matches no item, SelectedItem is Nothing and CType passes
                        ' Nothing on to the list builder.
                        CType(EntityBindingSource.Current, CustomSubEntityGallanex).SetContacts(HostFramework.Contacts.GetContactAsContactList(CType(Me.SelectedItem, Act.Framework.Contacts.Contact)))

                    End If
                End If

            Catch excep As Exception
                ' Unlike the other handlers, which log and continue, this one lets the exception
                ' leave the TextChanged event.
                Throw excep

            End Try
        End Sub

        ''' <summary>
        ''' Defaults bind the control to the Contact table, with lists ordered by LastName.
        ''' </summary>
        Private _ACTTable As String = "Contact"
        Private _ACTTableDisplay As String = "Contacts and Users ( ACT! default)"
        Private _ACTTableOrder As String = "LastName"
        ''' <summary>
        ''' Off by default, so Validating writes nothing until the host turns it on.
        ''' </summary>
        Private _AllowUpdate As Boolean = False

        <Category("Custom"), DefaultValue(False), Description("Allow updating the attached contact record."), Browsable(True)>
        Public Property AllowUpdate As Boolean
            Get
                Return _AllowUpdate
            End Get
            Set(ByVal Value As Boolean)
                _AllowUpdate = Value
            End Set
        End Property

        ''' <summary>
        ''' Built by the HostFramework setter from the local preference folder, the workgroup path
        ''' and the current database; it stays Nothing until a framework is assigned.
        ''' </summary>
        Dim PreferencesNetwork As Preferences_Impact = Nothing

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As ActFramework)
                ' Stored before the lookup block so that the HostFramework reads inside it see the
                ' new value. Assigning Nothing only clears the field and leaves the old
                ' descriptors in place.
                _HostFramework = Value
                ' A failure anywhere in this block is logged and leaves the descriptors as they
                ' were. RefreshUI treats a Nothing descriptor as empty text.
                Try
                    If HostFramework IsNot Nothing Then
                        PreferencesNetwork = New Preferences_Impact(Utilities.GallanexEnumorators.GetPreferencePath & "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                      HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                        ' The comparison is case-sensitive, so a stored value such as "true"
                        ' leaves the default labels unchanged.
                        If PreferencesNetwork.GetValue("RenameViewsSwitch") = "TRUE" Then
                            _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
                            _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
                            _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
                            _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")
                        End If

                        ' Only the descriptor for ACTTable's entity is resolved here, and the
                        ' other descriptor properties keep any earlier values. Example: ACTTable
                        ' "company" becomes "COMPANY" and matches the Company case.
                        Select Case ACTTable.ToUpper
                            Case "Company".ToUpper

                                ' If ACTField names no company field, the Company name field is
                                ' used instead. With the default ACTField "Contact" on a Company
                                ' table, for instance, this fallback is what gets bound.
                                ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ACTField, HostFramework)

                                If ACTCompanyFieldDescriptor Is Nothing Then
                                    ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Company", HostFramework)

                                End If

                            Case "Contact".ToUpper
                                ' Same lookup and fallback pattern for contacts, falling back to
                                ' the field found by "Contact".
                                ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ACTField, HostFramework)
                                If ACTContactFieldDescriptor Is Nothing Then
                                    ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Contact", HostFramework)

                                End If

                            Case "Group".ToUpper
                                ' Groups fall back to "Group Name" when ACTField does not resolve.
                                ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ACTField, HostFramework)

                                If ACTGroupFieldDescriptor Is Nothing Then
                                    ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY("Group Name", HostFramework)
                                End If


                            Case "Opportunity".ToUpper
                                ' The opportunity lookup takes the framework first and the field
                                ' name second, the reverse of the other three tables.
                                ACTOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ACTField)

                                If ACTOpportunityFieldDescriptor Is Nothing Then
                                    ACTOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Opportunity Name")
                                End If


                            Case Else
                                ' For custom tables the EntityManagerParent getter builds the
                                ' manager lazily from HostFramework and ACTTable. There is no
                                ' fallback field here, so an unresolved ACTField leaves
                                ' ACTCustomFieldDescriptor Nothing.
                                If EntityManagerParent IsNot Nothing Then

                                    ACTCustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManagerParent)

                                End If

                        End Select

                    End If

                Catch ax As Exception
                    ' Errors are logged and not rethrown, so assigning HostFramework never fails
                    ' for the caller.
                    LogError.Write(ax, "AttachedTo:HostFramework")
                End Try
            End Set
        End Property

        Dim _HostFramework As ActFramework
        Dim _HostApplication As ActApplication
        <Browsable(False)> _
        Public Property HostApplication() As ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal Value As ActApplication)

                ' Read when filling the list in AttachedContacts mode (the current opportunity)
                ' and for RefreshLoadedViews after a write in Validating; both fail if it is left
                ' Nothing.
                _HostApplication = Value

            End Set
        End Property

        ''' <summary>
        ''' Passed to the list-text and contact-reordering helpers in RefreshUI and Validating,
        ''' together with ACTTableOrder.
        ''' </summary>
        <DefaultValue("Contacts and Users ( ACT! default)"), Browsable(False), Description("The display contents of the list"), TypeConverter(GetType(ACTTableDisplayConverter))> _
        Public Property ACTTableDisplay() As String
            Get
                Return _ACTTableDisplay
            End Get
            Set(ByVal Value As String)
                _ACTTableDisplay = Value
            End Set
        End Property

        <DefaultValue("LastName"), Browsable(False), Description("The display order of the list"), TypeConverter(GetType(ACTContactTableFieldList))> _
        Public Property ACTTableOrder() As String
            Get
                Return _ACTTableOrder
            End Get
            Set(ByVal Value As String)
                _ACTTableOrder = Value

            End Set
        End Property

        '-----------------------
        Dim _EntityName As String = String.Empty

        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        Dim _EntityDescriptor As CustomEntityDescriptor
        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        Dim _EntityBindingSource As BindingSource
        Dim _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' A non-Nothing manager refreshes the display at once. RefreshUI returns early
                ' when EntityBindingSource is still Nothing, so the binding source should be set
                ' first. Assigning Nothing leaves the current text as it is.
                _EntityManager = Value
                If Not Value Is Nothing Then
                    RefreshUI(Nothing)
                    SetVisibleControls()

                End If

            End Set
        End Property

        Dim _EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)

        <Browsable(False)> _
        Public Property EntityManagerParent() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                ' Created on the first read after HostFramework is set and then cached, so a later
                ' change to ACTTable does not rebuild it. It returns Nothing while no framework is
                ' set.
                If HostFramework IsNot Nothing Then
                    If _EntityManagerParent Is Nothing Then
                        _EntityManagerParent = CustomSubEntity.GetEntityManager(HostFramework, ACTTable)
                    End If
                End If
                Return _EntityManagerParent
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerParent = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)
                ' Detaching from the previous source stops it from refreshing this control after
                ' the switch.
                If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = Value
                If Not Value Is Nothing Then
                    ' Removing before adding keeps exactly one subscription. Example: when the
                    ' same source is assigned twice, both removals run, the single Add follows,
                    ' and EntityChanged still fires once per change.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If

                End If
            End Set
        End Property

        Dim _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property

        Dim _EntityIcon As Icon
        Dim _EntityBitMap As Bitmap
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException if EntityDescriptor has not been set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityNameFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' Looked up by the alias "ParentEntityName" in EntityManager and cached; it stays
                ' Nothing until EntityManager is set.
                If EntityManager IsNot Nothing Then
                    If _EntityNameFieldDescriptor Is Nothing Then
                        _EntityNameFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                    End If
                End If
                Return _EntityNameFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _EntityNameFieldDescriptor = Value
            End Set
        End Property

        ''' <summary>
        ''' Rebuilds the display from EntityBindingSource.Current. In AttachedContacts mode it fills
        ''' the list and selects the record's first contact. Otherwise it sets Text to the linked
        ''' records' ACTField values joined with ", ", or to empty text whenever a record,
        ''' descriptor or list is missing. Every failure is logged and never thrown.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If EntityBindingSource Is Nothing Then
                    Return
                End If

                ' In this mode the list is filled first and then the first linked contact is
                ' selected. Selecting it here does not let Me_Changed rewrite the record's
                ' contacts.
                If AttachedContacts Then
                    ' Only CustomSubEntityGallanex records carry linked contacts; for any other
                    ' current item this mode leaves the control unchanged.
                    If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then

                        ' The list is filled before selecting so that the contact can be found
                        ' among the items.
                        PopulateDropDown()

                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts Is Nothing = False Then

                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts.Count > 0 Then

                                _Refreshing = True
                                Try
                                    ' Index 0 is the first contact in the order GetContacts
                                    ' returns them.
                                    SelectedItem = (CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts()(0))
                                Finally
                                    _Refreshing = False
                                End Try

                            End If
                        End If

                    End If
                Else

                    ' Without a manager, the text-join mode changes nothing and leaves Enabled as
                    ' it was.
                    If EntityManager Is Nothing Then Return

                    Me.Enabled = True

                    If EntityBindingSource.Current Is Nothing Then
                        Text = String.Empty
                    Else
                        If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then
                            Try
                                Select Case ACTTable.ToUpper
                                    Case "Group".ToUpper

                                        ' When the bound field is the group name, a helper builds
                                        ' the whole text. Any other field has its values read from
                                        ' each group and joined here.
                                        If ACTField.ToUpper = "Group Name".ToUpper Then


                                            ' The sort field is found by its data member first,
                                            ' with the display name "Group Name" as a fallback.
                                            Dim sortField = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")

                                            If sortField Is Nothing Then
                                                sortField = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")

                                            End If
                                            Dim criteria(0) As SortCriteria
                                            criteria(0) = New SortCriteria(sortField, System.ComponentModel.ListSortDirection.Descending)

                                            '----------------------------------------------------------------------
                                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(criteria) IsNot Nothing Then
                                                ' GetGroups is called twice, once for the Nothing
                                                ' test and again to build the text, each time with
                                                ' the same descending criteria.
                                                Text = CustomSubEntity.GetGroupListText(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(criteria), False, ACTTableDisplay, ACTTableOrder)
                                            Else
                                                Text = String.Empty
                                            End If

                                        Else


                                            Dim criteria(0) As SortCriteria
                                            ' The criteria are built before the descriptor check.
                                            ' When the descriptor is Nothing, the branch still
                                            ' ends with empty text.
                                            criteria(0) = New SortCriteria(ACTGroupFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)

                                            If ACTGroupFieldDescriptor IsNot Nothing Then
                                                If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(criteria) IsNot Nothing Then

                                                    Dim strvalue As String = String.Empty
                                                    For Each groupItem As Act.Framework.Groups.Group In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(criteria)
                                                        ' The separator is added only once strvalue is
                                                        ' non-empty. Example: values "East" and "West" give
                                                        ' "East, West", while "" then "West" give just
                                                        ' "West".
                                                        strvalue = strvalue + IIf(strvalue = String.Empty, "", ", ") + Convert.ToString(CType(ACTGroupFieldDescriptor, MutableEntityFieldDescriptor).GetValue(groupItem))
                                                    Next

                                                    Text = strvalue
                                                Else
                                                    Text = String.Empty
                                                End If

                                            Else
                                                Text = String.Empty
                                            End If
                                        End If

                                    Case "Company".ToUpper

                                        ' Company mirrors the group branch: the name field goes
                                        ' through a helper, and other fields are joined here.
                                        If ACTField.ToUpper = "Company".ToUpper Then
                                            ' Found by data member first, with the display name
                                            ' "Company" as a fallback.
                                            Dim sortField = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")

                                            If sortField Is Nothing Then
                                                sortField = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                                            End If

                                            Dim criteria(0) As SortCriteria
                                            criteria(0) = New SortCriteria(sortField, ListSortDirection.Descending)

                                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(criteria) IsNot Nothing Then
                                                Text = CustomSubEntity.GetCompanyListText(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(criteria), False, ACTTableDisplay, ACTTableOrder)
                                            Else
                                                Text = String.Empty
                                            End If


                                        Else

                                            Dim criteria(0) As SortCriteria
                                            criteria(0) = New SortCriteria(ACTCompanyFieldDescriptor, ListSortDirection.Descending)
                                            If ACTCompanyFieldDescriptor IsNot Nothing Then
                                                If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(criteria) IsNot Nothing Then

                                                    Dim strvalue As String = String.Empty
                                                    ' Same join rule as for groups: an empty first value
                                                    ' adds no leading separator.
                                                    For Each groupItem As Act.Framework.Companies.Company In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(criteria)
                                                        strvalue = strvalue + IIf(strvalue = String.Empty, "", ", ") + Convert.ToString(CType(ACTCompanyFieldDescriptor, MutableEntityFieldDescriptor).GetValue(groupItem))
                                                    Next
                                                    Text = strvalue
                                                Else
                                                    Text = String.Empty
                                                End If

                                            Else
                                                Text = String.Empty
                                            End If

                                        End If


                                    Case "Opportunity".ToUpper

                                        If ACTField.ToUpper = "Opportunity Name".ToUpper Then
                                            ' Opportunities find the name sort field by display
                                            ' name only, without a data-member lookup.
                                            Dim sortField = Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME")

                                            Dim criteria(0) As SortCriteria
                                            criteria(0) = New SortCriteria(sortField, System.ComponentModel.ListSortDirection.Descending)

                                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(criteria) IsNot Nothing Then
                                                ' EntityBindingSource.Current is typed Object, so
                                                ' this GetOpportunities call is late-bound, which
                                                ' the language allows only with Option Strict Off.
                                                Text = CustomSubEntity.GetOpportunityListText(HostFramework, EntityBindingSource.Current.GetOpportunities(criteria), False, ACTTableDisplay, ACTTableOrder)

                                            Else
                                                Text = String.Empty
                                            End If

                                        Else

                                            ' Here the descriptor is checked before the criteria
                                            ' are built, unlike the group and company branches.
                                            If ACTOpportunityFieldDescriptor IsNot Nothing Then
                                                Dim criteria(0) As SortCriteria
                                                criteria(0) = New SortCriteria(ACTOpportunityFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)
                                                If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(criteria) IsNot Nothing Then

                                                    Dim strvalue As String = String.Empty
                                                    For Each groupItem As Act.Framework.Opportunities.Opportunity In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(criteria)
                                                        ' No cast is needed because
                                                        ' ACTOpportunityFieldDescriptor is already a
                                                        ' MutableEntityFieldDescriptor.
                                                        strvalue = strvalue + IIf(strvalue = String.Empty, "", ", ") + Convert.ToString(ACTOpportunityFieldDescriptor.GetValue(groupItem))

                                                    Next
                                                    Text = strvalue
                                                Else
                                                    Text = String.Empty
                                                End If
                                            Else
                                                Text = String.Empty
                                            End If
                                        End If


                                    Case "Contact".ToUpper
                                        If ACTContactFieldDescriptor IsNot Nothing Then
                                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts() IsNot Nothing Then

                                                ' Contacts are reordered by ACTTableOrder through
                                                ' the helper before their values are joined, so the
                                                ' text follows that order.
                                                Dim CL As Act.Framework.Contacts.ContactList = CustomSubEntity.ContactsListAttachedREOrder(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(), False, ACTTableDisplay, ACTTableOrder)
                                                Dim strvalue As String = String.Empty

                                                For Each contactItem As Act.Framework.Contacts.Contact In CL
                                                    ' GetValue runs twice per contact, once for the
                                                    ' Nothing test and once for the text.
                                                    If CType(ACTContactFieldDescriptor, MutableEntityFieldDescriptor).GetValue(contactItem) IsNot Nothing Then

                                                        strvalue = strvalue + IIf(strvalue = String.Empty, "", ", ") + CType(ACTContactFieldDescriptor, MutableEntityFieldDescriptor).GetValue(contactItem).ToString
                                                    Else
                                                        ' A Nothing value adds only a separator, which keeps
                                                        ' the positions: "Ann", Nothing, "Bo" gives "Ann, ,
                                                        ' Bo". A leading Nothing adds nothing, so Nothing,
                                                        ' "Bo" gives "Bo".
                                                        strvalue = strvalue + IIf(strvalue = String.Empty, "", ", ")

                                                    End If

                                                Next
                                                Text = strvalue
                                            Else
                                                Text = String.Empty
                                            End If

                                        Else
                                            Text = String.Empty
                                        End If
                                        ' The contact branch also refreshes the items, so the list
                                        ' holds the field's pick-list values matching the text
                                        ' shown.
                                        PopulateDropDown()

                                    Case Else

                                        If ACTCustomFieldDescriptor IsNot Nothing Then

                                            Dim tableName As String = String.Empty
                                            Dim associatedTable As String = String.Empty

                                            If tableName = String.Empty Or associatedTable = String.Empty Then Text = String.Empty : Return

                                            Dim customTableItem As CustomSubEntityGallanex = Nothing

                                            If customTableItem IsNot Nothing Then

                                                If ACTCustomFieldDescriptor IsNot Nothing Then
                                                    If CType(ACTCustomFieldDescriptor, MutableEntityFieldDescriptor).GetValue(customTableItem) IsNot Nothing Then
                                                        Text = CType(ACTCustomFieldDescriptor, MutableEntityFieldDescriptor).GetValue(customTableItem).ToString

                                                    Else
                                                        Text = String.Empty

                                                    End If

                                                End If
                                            End If
                                        Else
                                            Text = String.Empty
                                        End If


                                End Select
                            Catch ex As Exception
                                ' A failure inside a table branch blanks the text and logs it with
                                ' the table name; the outer catch covers failures before this
                                ' point.
                                Text = String.Empty
                                LogError.Write(ex, "RefreshUI: ACTTable:" & ACTTable)
                            End Try
                        Else
                            Text = String.Empty

                        End If
                    End If

                End If

            Catch ex As Exception
                LogError.Write(ex, "AttachedTo:RefreshUI")
            End Try
        End Sub

        ''' <summary>
        ''' BindingSource raises CurrentItemChanged when the current record changes or its values
        ''' change, so the control follows both.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            RefreshUI(sender)

        End Sub

        ''' <summary>
        ''' e.Cancel is never set, so validation never keeps focus in the control. Nothing is
        ''' written unless AllowUpdate is True, and only the Contact table writes, to the one linked
        ''' contact; the other tables fall through.
        ''' </summary>
        Private Sub AttachedTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
            Try
                ' Returning early skips every write, whatever the table.
                If AllowUpdate = False Then Return
                If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then
                    Try

                        Select Case ACTTable.ToUpper

                            Case "Group".ToUpper

                            Case "Company".ToUpper

                            Case "Opportunity".ToUpper

                            Case "Contact".ToUpper
                                If ACTContactFieldDescriptor IsNot Nothing Then
                                    If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts() IsNot Nothing Then

                                        Dim CL As Act.Framework.Contacts.ContactList = CustomSubEntity.ContactsListAttachedREOrder(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(), False, ACTTableDisplay, ACTTableOrder)
                                        ' Zero linked contacts also skip the write.
                                        If CL.Count = 1 Then
                                        For Each contactItem As Act.Framework.Contacts.Contact In CL
                                            ' Text goes into the one linked contact; with several,
                                            ' Text joins their values and is written to none.
                                            CType(ACTContactFieldDescriptor, MutableEntityFieldDescriptor).SetValue(contactItem, Text)
                                            ' Update saves the contact, and RefreshLoadedViews
                                            ' makes other open views show the new value. A Nothing
                                            ' HostApplication fails here and is logged below.
                                            contactItem.Update()
                                            HostApplication.RefreshLoadedViews()
                                        Next
                                        End If

                                    End If
                                End If

                            Case Else

                        End Select

                    Catch ex As Exception
                        ' Failures from SetValue, Update or RefreshLoadedViews are logged; the
                        ' typed text stays in the control and focus still moves on.
                        LogError.Write(ex, "RefreshUI: ACTTable:" & ACTTable)

                    End Try

                Else

                End If

            Catch

            End Try


        End Sub

        ''' <summary>
        ''' The items are rebuilt each time the list opens, so new pick-list values or opportunity
        ''' contacts appear without a reload.
        ''' </summary>
        Friend Sub me_DropDown() Handles Me.DropDown
            PopulateDropDown()
        End Sub


        Private Sub PopulateDropDown()

            Try

                ' Without an EntityManager the call returns quietly when ACTField is empty.
                ' Otherwise it throws, the catch below logs it, and the old items remain.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Return
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If
                End If

                ' Cleared before refilling, so a failure in a loop below leaves a partial list.
                Me.Items.Clear()

                If AttachedContacts Then
                    ' The items are the current opportunity's contacts taken from application
                    ' state, not the bound record's contacts. They are Contact objects, so the
                    ' combo box shows their ToString text.
                    For Each attachedContact As Act.Framework.Contacts.Contact In HostApplication.ApplicationState.CurrentOpportunity.GetContacts


                        Me.Items.Add(attachedContact)


                    Next
                Else

                    Dim MyPickList As Act.Framework.PickLists.PickList

                    ' The pick list comes from the contact field descriptor whatever ACTTable is.
                    ' A Nothing descriptor or a field without a pick list leaves the list empty.
                    MyPickList = HostFramework.PickLists.GetPickList(_ACTContactFieldDescriptor)

                    If MyPickList IsNot Nothing Then

                        For Each value As Act.Framework.PickLists.PickListItem In MyPickList.Items
                            ' Items are added as strings, so choosing one sets Text, which
                            ' Validating can write back.
                            Me.Items.Add(value.Value.ToString)
                        Next
                    End If

                    SetVisibleControls()

                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownGallanex:PopulateDropDown")
            End Try
        End Sub
        ''' <summary>
        ''' Only enables the control; nothing disables it in this class.
        ''' </summary>
        Private Sub SetVisibleControls()
            Me.Enabled = True
        End Sub

        ''' <summary>
        ''' The control starts in text-join mode because AttachedContacts is set to False. It stays
        ''' out of the tab order since TabStop is False.
        ''' </summary>
        Public Sub New()
            AttachedContacts = False
            Me.Width = 300
            Me.TabIndex = 999
            Me.TabStop = False
            ACTBindable = False
        End Sub
        ''' <summary>
        ''' Field name passed to the GetXFieldDescriptorByANY lookups; when it resolves to nothing,
        ''' each standard table falls back to its name field.
        ''' </summary>
        Dim _ACTField As String = "Contact"
        Dim _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Dim _ACTContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Dim _ACTCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
        Dim _ACTGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
        Dim _ACTOpportunityFieldDescriptor As MutableEntityFieldDescriptor
        Dim _ACTCustomFieldDescriptor As CustomEntityFieldDescriptor
        Dim _ACTFieldType As FieldDataType = CType(1, FieldDataType)

        ''' <summary>
        ''' Read by the HostFramework setter and by RefreshUI's name-field tests. Changing it later
        ''' re-resolves nothing until HostFramework is assigned again.
        ''' </summary>
        <Category("Custom"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property

        ''' <summary>
        ''' Used by RefreshUI, Validating and PopulateDropDown; PopulateDropDown takes the pick list
        ''' from it for every table.
        ''' </summary>
        <Browsable(False)> _
        Public Property ACTContactFieldDescriptor() As Act.Framework.Contacts.ContactFieldDescriptor
            Get
                Return _ACTContactFieldDescriptor

            End Get
            Set(ByVal Value As Act.Framework.Contacts.ContactFieldDescriptor)
                _ACTContactFieldDescriptor = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTCompanyFieldDescriptor() As Act.Framework.Companies.CompanyFieldDescriptor
            Get
                Return _ACTCompanyFieldDescriptor
            End Get
            Set(ByVal Value As Act.Framework.Companies.CompanyFieldDescriptor)
                _ACTCompanyFieldDescriptor = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTGroupFieldDescriptor() As Act.Framework.Groups.GroupFieldDescriptor
            Get
                Return _ACTGroupFieldDescriptor
            End Get
            Set(ByVal Value As Act.Framework.Groups.GroupFieldDescriptor)
                _ACTGroupFieldDescriptor = Value
            End Set
        End Property

        ''' <summary>
        ''' Typed as MutableEntityFieldDescriptor because that is what the opportunity lookup
        ''' returns.
        ''' </summary>
        <Browsable(False)> _
        Public Property ACTOpportunityFieldDescriptor() As MutableEntityFieldDescriptor
            Get
                Return _ACTOpportunityFieldDescriptor
            End Get
            Set(ByVal Value As MutableEntityFieldDescriptor)
                _ACTOpportunityFieldDescriptor = Value
            End Set
        End Property


        <Browsable(False)> _
        Public Property ACTCustomFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTCustomFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTCustomFieldDescriptor = Value
            End Set
        End Property

        Dim ACTBindable As Boolean = True
        ''' <summary>
        ''' Public mode switch read by RefreshUI, PopulateDropDown and Me_Changed. It declares True
        ''' here, but the constructor sets it to False.
        ''' </summary>
        Public AttachedContacts As Boolean = True
        ''' <summary>
        ''' Set only around the selection in RefreshUI, where Try/Finally clears it even if the
        ''' selection throws.
        ''' </summary>
        Private _Refreshing As Boolean = False

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' Names the property that carries the bound value: the control's Text.
                Return "Text"
            End Get
        End Property

        Dim _EntityIDFieldDescriptor As CustomEntityFieldDescriptor = Nothing
        Dim _EntityNameFieldDescriptor As CustomEntityFieldDescriptor = Nothing


    End Class
End Namespace
