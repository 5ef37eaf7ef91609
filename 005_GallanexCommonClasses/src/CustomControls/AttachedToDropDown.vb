' A ComboBox that shows what the current record of a bound custom sub-entity is attached to in
' Act!, which is its contacts, groups, companies or opportunities. In field mode, Text is the
' comma-joined value of one field of those records. In attached contacts mode, the list holds the
' current opportunity's contacts and the chosen one becomes the record's only contact. Assigning
' HostFramework loads entity labels from preferences and resolves the field descriptor for
' ACTTable and ACTField, so both must be set before it. The binding source's CurrentItemChanged
' drives RefreshUI, Validating can write typed text back to a single attached contact, and opening
' the list refills it through PopulateDropDown.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.shared.Collections
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.PickLists
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Utilities

Namespace CustomControls

<System.ComponentModel.Category("ACT!"), Description("ACT! Table "), Editor(GetType(System.ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Localizable(True), System.ComponentModel.Browsable(True), ToolboxBitmap(GetType(ComboBox))>
Public Class AttachedToDropDown
  Inherits ComboBox

#Region "Properties"

  ''' <summary>
  ''' Label defaults, kept until a HostFramework assignment replaces them with preference values.
  ''' </summary>
  Private _ACTEntityContactText As String = "Contact"
  Private _ACTEntityGroupText As String = "Group"
  Private _ACTEntityCompanyText As String = "Company"
  Private _ACTEntityOpportunityText As String = "Opportunity"
  Private _ACTEntityCustomTableText As String = "CustomTable"
  Private _ACTVerifyContactWhenAdding As Boolean = True

  ''' <summary>
  ''' Chooses the branch in the HostFramework setter, RefreshUI and Validating, and the table
  ''' EntityManagerParent resolves. Every comparison uppercases both sides, so "contact" matches
  ''' "Contact".
  ''' </summary>
  <TypeConverterAttribute(GetType(ACTTableTypeConverter))>
  Public Property ACTTable As String = "Contact"

  ''' <summary>
  ''' Passed to the list-text and reorder helpers in RefreshUI and Validating together with
  ''' ACTTableOrder.
  ''' </summary>
  <System.ComponentModel.Browsable(False), DefaultValue("Contacts and Users ( ACT! default)"), Description("The display contents of the list"), TypeConverter(GetType(ACTTableDisplayConverter))>
  Public Property ACTTableDisplay As String = "Contacts and Users ( ACT! default)"

  <System.ComponentModel.Browsable(False), DefaultValue("LastName"), Description("The display order of the list"), TypeConverter(GetType(ACTContactTableFieldList))>
  Public Property ACTTableOrder As String = "LastName"

  ''' <summary>
  ''' Needed in attached contacts mode to reach the current opportunity, and by Validating to
  ''' refresh the loaded views.
  ''' </summary>
  Private _HostApplication As ActApplication


  <System.ComponentModel.Browsable(False)>
  Public Property HostApplication() As ActApplication
    Get
      Return _HostApplication
    End Get
    Set(value As ActApplication)
      _HostApplication = value
    End Set
  End Property

  ' The host Act! Framework
  Private _HostFramework As ActFramework

  <System.ComponentModel.Browsable(False)>
  Public Property HostFramework() As ActFramework
    Get
      Return _HostFramework
    End Get
    Set(value As ActFramework)
      _HostFramework = value
      Try
        If HostFramework IsNot Nothing Then
          ' Runs only once a framework is assigned. Any failure from here on is logged, so the
          ' entity texts and field descriptors keep their earlier values.
          PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase)

          _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
          _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
          _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
          _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")

          ' Only the descriptor for the matching table is filled. A later change to ACTTable or
          ' ACTField does not reach the descriptors until HostFramework is assigned again.
          Select Case ACTTable.ToUpper
            Case "Company".ToUpper
              ' When ACTField does not name a company field, the company name field is used
              ' instead. The Contact, Group and Opportunity cases below fall back to their own
              ' name fields in the same way.
              ACTCompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(ACTField, HostFramework)
              If ACTCompanyFieldDescriptor Is Nothing Then
                ACTCompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("Company", HostFramework)
              End If
            Case "Contact".ToUpper
              ACTContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(ACTField, HostFramework)
              If ACTContactFieldDescriptor Is Nothing Then ACTContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Contact", HostFramework)
            Case "Group".ToUpper
              ACTGroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(ACTField, HostFramework)
              If ACTGroupFieldDescriptor Is Nothing Then ACTGroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY("Group Name", HostFramework)
            Case "Opportunity".ToUpper
              ACTOpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ACTField)
              If ACTOpportunityFieldDescriptor Is Nothing Then ACTOpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Opportunity Name")
            Case Else
              ' Any other table name counts as a custom table, resolved through the lazily loaded
              ' EntityManagerParent.
              If EntityManagerParent IsNot Nothing Then
                ACTCustomFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManagerParent)
              End If
          End Select
        End If
      Catch ex As Exception
        LogError.Write(ex, "AttachedTo:HostFramework")
      End Try
    End Set
  End Property

  ''' <summary>
  ''' Gates the write-back in AttachedTo_Validating. When it is off, typed text only changes what is
  ''' shown.
  ''' </summary>
  <DefaultValue(False), Browsable(True), Category("Custom"), Description("Allow updating the attached contact record.")>
  Public Property AllowUpdate As Boolean = False

#End Region
#Region "Events"

  ''' <summary>
  ''' Parameterless handler signature for ButtonClick. Because the event is Shared, a handler added
  ''' through any instance is attached to the class as a whole.
  ''' </summary>
  Public Delegate Sub CustomEventArgs()

  ' Event triggered when the Lookup Button is clicked.
  Public Shared Event ButtonClick As CustomEventArgs

  ''' <summary>
  ''' The constructor runs after the field initializers, so these assignments override
  ''' AttachedContacts = True and ACTBindable = True. A new control therefore starts in field mode
  ''' and outside the tab order.
  ''' </summary>
  Public Sub New()
    AttachedContacts = False
    Me.Width = 300
    Me.TabIndex = 999
    Me.TabStop = False
    ACTBindable = False
  End Sub

  ''' <summary>
  ''' Called after EntityManager is assigned and after each list fill, so the control is enabled
  ''' once it has data.
  ''' </summary>
  Private Sub SetVisibleControls()
    Me.Enabled = True

  End Sub

#End Region

#Region "Entity Properties"

  <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
  Public Property EntityName() As String
    Get
      Return _EntityName
    End Get
    Set(value As String)
      _EntityName = value
    End Set
  End Property
  Private PreferencesNetwork As Preferences_Impact = Nothing

  Private _EntityName As String = String.Empty
  Private _EntityDescriptor As CustomEntityDescriptor

  <Browsable(True)>
  Public Property EntityDescriptor() As CustomEntityDescriptor
    Get
      Return _EntityDescriptor
    End Get
    Set(value As CustomEntityDescriptor)
      _EntityDescriptor = value
    End Set
  End Property

  Private _EntityBindingSource As BindingSource
  Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
  ''' <summary>
  ''' The EntityManager is used to manage the CustomSubEntity. This property get/sets an Act! EntityEntityManager that contains the CustomSubEntity.
  ''' </summary>
  <Browsable(False)>
  Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      Return _EntityManager
    End Get
    Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
      _EntityManager = value
      If value IsNot Nothing Then
        RefreshUI(Nothing)
        SetVisibleControls()
      End If
    End Set
  End Property

  Private _EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)
  ''' <summary>
  ''' The EntityManager is used to manage the CustomSubEntity. This property get/sets an Act! EntityEntityManager that contains the CustomSubEntity.
  ''' </summary>
  <Browsable(False)>
  Public Property EntityManagerParent() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      ' Looked up once from ACTTable, and only after HostFramework is set. The result is cached,
      ' so a later ACTTable change is not picked up unless the property is reset to Nothing.
      If HostFramework IsNot Nothing Then
        If _EntityManagerParent Is Nothing Then
          _EntityManagerParent = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTTable)
        End If
      End If
      Return _EntityManagerParent
    End Get
    Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
      _EntityManagerParent = value
    End Set
  End Property

  ''' <summary>
  ''' The EntityBindingSource property gets/sets the BindingSource of the EntityManager attached to the Form. Must be set if 
  ''' EntityManager is set otherwise no automated data.
  ''' </summary>


  <Browsable(False)>
  Public Property EntityBindingSource() As BindingSource
    Get
      Return _EntityBindingSource
    End Get
    Set(value As BindingSource)
      ' The handler is taken off the old source first, so the control never listens to two binding
      ' sources.
      If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
      _EntityBindingSource = value

      If value IsNot Nothing Then
        ' Removing before adding keeps EntityChanged from being attached twice when the same
        ' source is assigned again, so each current-item change runs RefreshUI once.
        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
      Else
        If _EntityBindingSource IsNot Nothing Then
          RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        End If
      End If
    End Set
  End Property

  Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

  <Browsable(False)>
  Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
    Get
      Return _EntityList
    End Get
    Set(value As CustomEntityList(Of CustomSubEntityGallanex))
      _EntityList = value
    End Set
  End Property

  Private _EntityIcon As Icon
  Private _EntityBitMap As Bitmap

  ''' <summary>
  ''' The EntityDisplayName property is a string that represents the CustomSubEntity when Viewed/Selected. The EntityDisplayName
  ''' is set to the name of the CustomSubEntity.
  ''' </summary>
  <Browsable(False)>
  Public ReadOnly Property EntityDisplayName() As String
    Get
      ' Reads through EntityDescriptor, so that property must be assigned before this is read.
      Return EntityDescriptor.DisplayName
    End Get
  End Property
  Private _EntityIDFieldDescriptor As CustomEntityFieldDescriptor = Nothing
  Private _EntityNameFieldDescriptor As CustomEntityFieldDescriptor = Nothing
  ''' <summary>
  ''' The EntityNameFieldDescriptor property gets/sets the FieldDescripter for the Parent Entity Name.
  ''' </summary>
  <Browsable(False)>
  Public Property EntityNameFieldDescriptor() As CustomEntityFieldDescriptor
    Get
      ' Looked up by the alias "ParentEntityName" on first read. While the lookup returns Nothing
      ' it is retried on each read, and once found it is cached.
      If EntityManager IsNot Nothing Then
        If _EntityNameFieldDescriptor Is Nothing Then
          _EntityNameFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
        End If
      End If
      Return _EntityNameFieldDescriptor
    End Get
    Set(value As CustomEntityFieldDescriptor)
      _EntityNameFieldDescriptor = value
    End Set
  End Property


  ''' <summary>
  ''' Names the field whose values are shown. The HostFramework setter resolves it per table, and in
  ''' the Group, Company and Opportunity branches the name field takes a separate path.
  ''' </summary>
  Private _ACTField As String = "Contact"

  <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldList)), Browsable(True), Category("Custom"), Description("Set the ACT! field to bind to")>
  Public Property ACTField() As String
    Get
      Return _ACTField
    End Get
    Set(value As String)
      _ACTField = value

    End Set
  End Property

  Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
  <Browsable(False)>
  Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
    Get
      Return _ACTFieldDescriptor
    End Get
    Set(value As CustomEntityFieldDescriptor)
      _ACTFieldDescriptor = value

    End Set
  End Property

  Private _ACTFieldType As FieldDataType = CType(1, FieldDataType)
  <Browsable(False)>
  Public ReadOnly Property ACTPropertyName() As String
    Get
      ' Always reports Text as the property that carries the control's value.
      Return "Text"
    End Get

  End Property


  ''' <summary>
  ''' Set by the HostFramework setter according to ACTTable. The descriptors of the other tables
  ''' keep whatever they held before.
  ''' </summary>
  <Browsable(False)>
  Public Property ACTContactFieldDescriptor() As ContactFieldDescriptor

  <Browsable(False)>
  Public Property ACTCompanyFieldDescriptor() As CompanyFieldDescriptor

  <Browsable(False)>
  Public Property ACTGroupFieldDescriptor() As GroupFieldDescriptor

  <Browsable(False)>
  Public Property ACTOpportunityFieldDescriptor() As MutableEntityFieldDescriptor

  <Browsable(False)>
  Public Property ACTCustomFieldDescriptor() As CustomEntityFieldDescriptor

  Private ACTBindable As Boolean = True

  ''' <summary>
  ''' Selects the mode for RefreshUI, Me_Changed and PopulateDropDown. The constructor sets it to
  ''' False.
  ''' </summary>
  Public AttachedContacts As Boolean = True

  ''' <summary>
  ''' True only while RefreshUI sets SelectedItem. Me_Changed checks it so that a programmatic
  ''' selection is not written back as the record's contacts.
  ''' </summary>
  Private _Refreshing As Boolean = False

#End Region

#Region "Methods"

  ''' <summary>
  ''' In attached contacts mode, any text change outside RefreshUI replaces the current record's contacts with the
  ''' selected item alone. Exceptions are passed on to whoever changed the text.
  ''' </summary>
  Private Sub Me_Changed() Handles MyBase.TextChanged
    Try

      If AttachedContacts AndAlso Not _Refreshing Then
        ' Current is read without a Nothing check, so EntityBindingSource must be set whenever
        ' attached contacts mode is on.
        If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then
          ' In this mode the items are Contact objects added by PopulateDropDown, so a chosen item
          ' casts to Contact. It is wrapped as a one-member list, which replaces the attachments.
          CType((EntityBindingSource.Current), CustomSubEntityGallanex).SetContacts(HostFramework.Contacts.GetContactAsContactList(CType(SelectedItem, Act.Framework.Contacts.Contact)))
        End If

      End If
    Catch ex As Exception
      Throw ex

    End Try
  End Sub
  Private Sub RefreshUI(ByVal sender As Object)


    Try
      ' Without a binding source there is no current record, so nothing changes.
      If EntityBindingSource Is Nothing Then
        Exit Sub
      End If

      ' Attached contacts mode fills the list from the current opportunity, then selects the first
      ' contact already attached to the record. Changing the selection here does not let
      ' Me_Changed rewrite the record's contacts.
      If AttachedContacts Then
        If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then
          PopulateDropDown()
          If CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetContacts Is Nothing = False Then
            If CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetContacts.Count > 0 Then
              ' The flag is cleared in Finally, so a failing assignment cannot leave Me_Changed
              ' switched off for later user edits.
              _Refreshing = True
              Try
                Me.SelectedItem = CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetContacts()(0)
              Finally
                _Refreshing = False
              End Try
            End If
          End If
        End If
      Else
        ' In field mode nothing happens until an EntityManager is assigned.
        If EntityManager Is Nothing Then

        Else


          Me.Enabled = True

          ' No current record clears the text. Anything other than a CustomSubEntityGallanex also
          ' clears it.
          If EntityBindingSource.Current Is Nothing Then
            Text = String.Empty
          ElseIf TypeOf (EntityBindingSource.Current) Is CustomSubEntityGallanex Then

            Try
              Select Case ACTTable.ToUpper
                Case "Group".ToUpper


                  ' The name field is built by a helper from the attached groups sorted descending
                  ' by name. Any other field falls to the comma join below.
                  If ACTField.ToUpper = "Group Name".ToUpper Then
                    Dim iGroupField As GroupFieldDescriptor

                    ' Found by its data member first, then by display name when that lookup
                    ' returns Nothing.
                    iGroupField = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDataMember(Me.HostFramework, "TBL_GROUP.NAME")
                    If iGroupField Is Nothing Then
                      iGroupField = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDisplayName(Me.HostFramework, "Group Name")
                    End If

                    ' A single descending sort on the name field, handed to GetGroups.
                    Dim sorts1(0) As SortCriteria
                    sorts1(0) = New SortCriteria(iGroupField, System.ComponentModel.ListSortDirection.Descending)
                    If CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetGroups(sorts1) IsNot Nothing Then
                      Me.Text = Gallanex.Common.Classes.CustomSubEntity.GetGroupListText(Me.HostFramework, CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetGroups(sorts1), False, ACTTableDisplay, ACTTableOrder)

                    Else
                      Me.Text = String.Empty
                    End If

                  Else
                    Dim sorts2(0) As SortCriteria
                    sorts2(0) = New SortCriteria(ACTGroupFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)

                    ' Without a resolved group descriptor there is no field to read, so the text
                    ' is cleared.
                    If ACTGroupFieldDescriptor Is Nothing = False Then

                      If CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetGroups(sorts2) IsNot Nothing Then
                        Dim _TextValue As String = String.Empty
                        For Each iGroup As Group In CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetGroups(sorts2)
                          ' The IIf keeps a separator off the front. For example, groups A then B
                          ' give "A, B". A field value of Nothing adds an empty value.
                          _TextValue += IIf(_TextValue = String.Empty, "", ", ") + Convert.ToString(CType(ACTGroupFieldDescriptor, MutableEntityFieldDescriptor).GetValue(iGroup))
                        Next
                        Me.Text = _TextValue
                      Else
                        Me.Text = String.Empty
                      End If
                    Else
                      Me.Text = String.Empty
                    End If
                  End If


                ' Same pattern as Group: the company name goes through GetCompanyListText, and
                ' other fields are comma-joined one value per attached company.
                Case "Company".ToUpper
                  If ACTField.ToUpper = "Company".ToUpper Then

                    Dim iCompField As CompanyFieldDescriptor

                    iCompField = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByDataMember(Me.HostFramework, "TBL_COMPANY.NAME")
                    If iCompField Is Nothing Then iCompField = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByDisplayName(Me.HostFramework, "Company")

                    Dim sorts5(0) As SortCriteria
                    sorts5(0) = New SortCriteria(iCompField, System.ComponentModel.ListSortDirection.Descending)
                    If CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetCompanies(sorts5) IsNot Nothing Then
                      Me.Text = Gallanex.Common.Classes.CustomSubEntity.GetCompanyListText(Me.HostFramework, CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetCompanies(sorts5), False, ACTTableDisplay, ACTTableOrder)

                    Else
                      Me.Text = String.Empty
                    End If

                  Else

                    ' Joins values the same way as the group loop. For example, companies with
                    ' values "A" and "B" give "A, B".
                    Dim sorts3(0) As SortCriteria
                    sorts3(0) = New SortCriteria(ACTCompanyFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)
                    If ACTCompanyFieldDescriptor Is Nothing = False Then
                      If CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetCompanies(sorts3) IsNot Nothing Then
                        Dim _TextValue As String = String.Empty
                        For Each mget1 As Act.Framework.Companies.Company In CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetCompanies(sorts3)
                          _TextValue += IIf(_TextValue = String.Empty, "", ", ") + Convert.ToString(CType(ACTCompanyFieldDescriptor, MutableEntityFieldDescriptor).GetValue(mget1))
                        Next
                        Me.Text = _TextValue
                      Else
                        Me.Text = String.Empty
                      End If

                    Else
                      Me.Text = String.Empty
                    End If

                  End If


                Case "Opportunity".ToUpper
                  ' The opportunity name is listed by GetOpportunityListText. The descriptor is
                  ' found by the display name "OPPORTUNITY NAME".
                  If ACTField.ToUpper = "Opportunity Name".ToUpper Then
                    Dim iOppField As MutableEntityFieldDescriptor
                    iOppField = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME")

                    Dim sorts7(0) As SortCriteria
                    sorts7(0) = New SortCriteria(iOppField, System.ComponentModel.ListSortDirection.Descending)
                    If CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetOpportunities(sorts7) IsNot Nothing Then
                      ' GetOpportunities is called on Current without a cast, so the call is bound
                      ' late at run time, which needs Option Strict Off.
                      Me.Text = Gallanex.Common.Classes.CustomSubEntity.GetOpportunityListText(Me.HostFramework, EntityBindingSource.Current.GetOpportunities(sorts7), False, ACTTableDisplay, ACTTableOrder)
                    Else
                      Me.Text = String.Empty
                    End If

                  Else
                    ' Any other opportunity field is joined one value per opportunity, and is
                    ' cleared when no descriptor was resolved.
                    If ACTOpportunityFieldDescriptor Is Nothing = False Then
                      Dim sorts8(0) As SortCriteria
                      sorts8(0) = New SortCriteria(ACTOpportunityFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)
                      If CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetOpportunities(sorts8) IsNot Nothing Then
                        Dim _TextValue As String = String.Empty
                        For Each o As Act.Framework.Opportunities.Opportunity In CType((EntityBindingSource.Current), CustomSubEntityGallanex).GetOpportunities(sorts8)
                          _TextValue += IIf(_TextValue = String.Empty, "", ", ") + Convert.ToString(ACTOpportunityFieldDescriptor.GetValue(o))
                        Next
                        Me.Text = _TextValue
                      Else
                        Me.Text = String.Empty
                      End If
                    Else
                      Me.Text = String.Empty
                    End If


                  End If


                Case "Contact".ToUpper
                  ' Contacts have no separate name path. They are first reordered by
                  ' ContactsListAttachedREOrder using ACTTableDisplay and ACTTableOrder, then the
                  ' values of the chosen field are joined.
                  If ACTContactFieldDescriptor Is Nothing = False Then
                    If (CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts) IsNot Nothing Then
                      Dim iContacts As Act.Framework.Contacts.ContactList = Gallanex.Common.Classes.CustomSubEntity.ContactsListAttachedREOrder(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts, False, ACTTableDisplay, ACTTableOrder)
                      Dim _TextValue As String = String.Empty
                      For Each mget1 As Act.Framework.Contacts.Contact In iContacts
                        ' A Nothing value still adds a separator unless the text is empty so far.
                        ' Values "A", Nothing, "B" give "A, , B", while Nothing, "B" gives "B".
                        If ACTContactFieldDescriptor.GetValue(mget1) IsNot Nothing Then
                          _TextValue += IIf(_TextValue = String.Empty, "", ", ") + ACTContactFieldDescriptor.GetValue(mget1).ToString
                        Else
                          _TextValue += IIf(_TextValue = String.Empty, "", ", ")
                        End If
                      Next

                      Me.Text = _TextValue
                    Else
                      Me.Text = String.Empty
                    End If
                  Else
                    Me.Text = String.Empty
                  End If
                  ' In the Contact case the list is also refilled after Text is set, from the
                  ' contact field's pick list in field mode.
                  PopulateDropDown()

                Case Else

                  ' Any other ACTTable lands here and relies on the descriptor resolved through
                  ' EntityManagerParent when HostFramework was assigned.
                  If ACTCustomFieldDescriptor IsNot Nothing Then

                    Dim sCustomView As String = String.Empty, lColumn As String = String.Empty


                    If sCustomView = String.Empty Or lColumn = String.Empty Then
                      Me.Text = String.Empty
                    Else

                      Dim cl As CustomSubEntityGallanex = Nothing

                      If cl IsNot Nothing Then
                        If ACTCustomFieldDescriptor IsNot Nothing Then
                          If ACTCustomFieldDescriptor.GetValue(cl) IsNot Nothing Then
                            Me.Text = ACTCustomFieldDescriptor.GetValue(cl).ToString
                          Else
                            Me.Text = String.Empty
                          End If
                        End If
                      End If

                    End If
                  Else
                    Me.Text = String.Empty
                  End If
              End Select
            Catch ex As Exception
              ' A failure inside the table switch clears the text before logging, so a stale value
              ' from the previous record is not left showing.
              Me.Text = String.Empty
              LogError.Write(ex, "RefreshUI: ACTTable:" + ACTTable)
            End Try

          Else
            Me.Text = String.Empty
          End If
        End If
      End If
    Catch ex As Exception
      ' Errors outside the switch, such as in attached contacts mode, are only logged and the text
      ' is left unchanged.
      LogError.Write(ex, "AttachedTo:RefreshUI")
    End Try
  End Sub
  ''' <summary>
  ''' Runs on the binding source's CurrentItemChanged, so moving to another record redraws the text.
  ''' </summary>
  Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
    RefreshUI(sender)
  End Sub
  ''' <summary>
  ''' When AllowUpdate is on, the typed Text is written into the chosen field of the attached
  ''' contact when there is exactly one, and only for the Contact table. Group, Company and Opportunity do nothing. e.Cancel
  ''' is never set, so focus always moves on.
  ''' </summary>
  Private Sub AttachedTo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
    ' An error outside the inner Try ends the handler with nothing logged, and validation still
    ' succeeds.
    Try
      If AllowUpdate Then
        If TypeOf (EntityBindingSource.Current) Is CustomSubEntityGallanex Then
          Try

            ' Only the Contact case acts. The empty Group, Company and Opportunity cases leave the
            ' attachments untouched.
            Select Case ACTTable.ToUpper
              Case "Group".ToUpper
              Case "Company".ToUpper, "Opportunity".ToUpper
              Case "Contact".ToUpper
                If ACTContactFieldDescriptor IsNot Nothing Then
                  If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts Is Nothing = False Then
                    ' Uses the same reordering as RefreshUI, so the list matches what the control
                    ' displayed.
                    Dim iContacts As Act.Framework.Contacts.ContactList = Gallanex.Common.Classes.CustomSubEntity.ContactsListAttachedREOrder(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts, False, ACTTableDisplay, ACTTableOrder)
                    ' With no attached contacts or with several of them, the typed text is not
                    ' written back.
                    If iContacts.Count = 1 Then
                    For Each mget1 As Act.Framework.Contacts.Contact In iContacts

                      ' The raw Text is stored, including any ", " separators the display joined
                      ' in.
                      ACTContactFieldDescriptor.SetValue(mget1, Text)
                      ' The contact is saved and the loaded views are refreshed.
                      mget1.Update()
                      HostApplication.RefreshLoadedViews()
                    Next
                    End If

                  End If
                Else
                End If
            End Select
          Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTTable:" + ACTTable)
          End Try
        Else
        End If
      End If
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' The list is rebuilt each time it opens, so it reflects the record and opportunity at that
  ''' moment.
  ''' </summary>
  Friend Sub me_DropDown() Handles Me.DropDown
    PopulateDropDown()
  End Sub

  Private Sub PopulateDropDown()
    Try
      ' With no EntityManager, a non-empty ACTField raises an exception that the Catch below logs,
      ' leaving the items unchanged. Because ACTField defaults to "Contact", opening the list
      ' before a manager is assigned logs that error.
      If EntityManager Is Nothing = True Then
        If ACTField = String.Empty Then
        Else
          Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
        End If
      Else
        ' Clearing first keeps repeated openings from duplicating entries.
        Me.Items.Clear()

        If AttachedContacts Then
          ' Attached mode lists the contacts of the opportunity current in the host application,
          ' not those of the bound record. HostApplication must be set for this.
          For Each c As Contact In HostApplication.ApplicationState.CurrentOpportunity.GetContacts
            Me.Items.Add(c)
          Next
        Else
          ' The pick list comes from the contact field descriptor, which the HostFramework setter
          ' fills only when ACTTable is Contact. Items are the pick-list values as strings.
          Dim pl As PickList = HostFramework.PickLists.GetPickList(_ACTContactFieldDescriptor)
          If pl IsNot Nothing Then
            For Each p As PickListItem In pl.Items
              Me.Items.Add(p.Value.ToString)
            Next
          End If
        End If
        SetVisibleControls()
      End If
    Catch ex As Exception
      LogError.Write(ex, "DropDownGallanex:PopulateDropDown")
    End Try
  End Sub


#End Region

End Class

#Region "ACTTable Converter"
#End Region
#Region "ACTUser Converter"

#End Region
End Namespace
