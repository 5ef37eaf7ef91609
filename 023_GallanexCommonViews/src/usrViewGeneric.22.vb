' Keeps one sort per host table, and resolves and caches the sub-entity managers and field
' descriptors the view needs. It also builds the toolbar layout path and the check-box image
' lists, and adds named toolbar and popup items. HostTableName drives most of the dispatch. For
' the Contact, Company, Group and Opportunity tables, a sort goes either to the host application's
' current list or to EntitySortCriteriaExtended, depending on which descriptors its criteria use.
' Other tables keep their sort in fields of this control. Most lookups fill a private backing
' field on first read and reuse it afterwards. Bar items are told apart only by Name, so a
' repeated key never adds a second item.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.MutableEntities
Imports Act.Framework.Notes
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Form
Imports DevExpress.XtraBars
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Classes.Companies
Imports Gallanex.Common.Classes.Opportunities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.Classes.Groups
Imports Gallanex.Common.Classes.SystemPreferences

Partial Public Class usrViewGeneric
  Inherits System.Windows.Forms.UserControl

#Region "Controls"
#End Region

#Region "Private Fields"

#End Region

#Region "Sorting"

  ''' <summary>
  ''' The getter and setter work as a pair. The setter calls the host list's own Sort only when
  ''' every criterion uses that list's descriptor type; otherwise it stores the array in
  ''' EntitySortCriteriaExtended. The getter prefers EntitySortCriteriaExtended over the host list's
  ''' SortCriteria, so a mixed sort is still returned to callers even though the host list was not
  ''' re-sorted.
  ''' </summary>
  Friend Property EntitySortCriteria As Object
    Get
      Dim oResult As Object = Nothing
      ' With no host application type there is nothing to read, so Nothing is returned whatever
      ' the table.
      If HostApplicationType = GallanexEnumorators.HostApplicationType.None Then
        oResult = Nothing
      Else
        Select Case HostTableName
          Case ACTData.ACTTableName.Contact
            ' Example: a Contact sort made of one ContactFieldDescriptor and one
            ' CompanyFieldDescriptor was stored as extended by the setter, so that array is
            ' returned here instead of the contact list's SortCriteria.
            If EntitySortCriteriaExtended IsNot Nothing Then
              oResult = EntitySortCriteriaExtended
            ElseIf HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then
              oResult = HostApplication.ApplicationState.CurrentContactList.SortCriteria
            Else
              oResult = Nothing
            End If

          Case ACTData.ACTTableName.Extended
            If EntitySortCriteriaExtended IsNot Nothing Then
              oResult = EntitySortCriteriaExtended
            Else
              oResult = Nothing
            End If

          Case ACTData.ACTTableName.Company
            If EntitySortCriteriaExtended IsNot Nothing Then
              oResult = EntitySortCriteriaExtended
            ElseIf HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then
              oResult = HostApplication.ApplicationState.CurrentCompanyList.SortCriteria
            Else
              oResult = Nothing
            End If

          Case ACTData.ACTTableName.Group
            If EntitySortCriteriaExtended IsNot Nothing Then
              oResult = EntitySortCriteriaExtended
            ElseIf HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then
              oResult = HostApplication.ApplicationState.CurrentGroupList.SortCriteria
            Else
              oResult = Nothing
            End If

          Case ACTData.ACTTableName.Opportunity
            If EntitySortCriteriaExtended IsNot Nothing Then
              oResult = EntitySortCriteriaExtended
            ElseIf HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then
              oResult = HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
            Else
              oResult = Nothing
            End If

          ' Product/service, activity, custom-table, history and note sorts live only in this
          ' control's fields, never in a host list.
          Case ACTData.ACTTableName.Product_Service
            oResult = CurrentProduct_ServiceSort

          Case ACTData.ACTTableName.Activity
            oResult = CurrentActivitySort

          Case ACTData.ACTTableName.CustomTable
            oResult = CustomTableSortCriteria

          Case ACTData.ACTTableName.History
            oResult = CurrentHistorySort

          Case ACTData.ACTTableName.Note
            oResult = CurrentNoteSort

        End Select
      End If
      ' A table with no case above falls through with oResult still Nothing.
      Return oResult
    End Get
    Set(value As Object)
      Try
        ' Nothing is ignored here rather than clearing the sort; EntitySortCriteriaClear does the
        ' clearing.
        If value Is Nothing Then Exit Property
        If HostApplication Is Nothing Then Exit Property

        ' The reset comes before dispatch, so a sort the host list takes natively is not shadowed
        ' in the getter by an older mixed sort. It also runs before any cast: a value that is not
        ' a SortCriteria array clears the extended sort, then the cast throws and the error is
        ' logged.
        EntitySortCriteriaExtended = Nothing
        ' bSave becomes False when the table's host list is absent, and then no preference is
        ' written.
        Dim bSave As Boolean = True

        Select Case HostTableName
          Case ACTData.ACTTableName.Contact
            If HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then
              Dim bAllContact As Boolean = True
              ' value is a late-bound Object here. One criterion whose Property is not a
              ' ContactFieldDescriptor is enough to send the whole array to the extended sort.
              For Each oSort As SortCriteria In value
                If Not TypeOf oSort.Property Is ContactFieldDescriptor Then
                  bAllContact = False
                  Exit For
                End If
              Next
              If bAllContact Then
                HostApplication.ApplicationState.CurrentContactList.Sort(CType(value, SortCriteria()))
              Else
                EntitySortCriteriaExtended = CType(value, SortCriteria())
              End If
            Else
              bSave = False
            End If

          Case ACTData.ACTTableName.Extended
            EntitySortCriteriaExtended = CType(value, SortCriteria())

          Case ACTData.ACTTableName.Company
            If HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then
              Dim bAllCompany As Boolean = True
              For Each oSort As SortCriteria In value
                If Not TypeOf oSort.Property Is CompanyFieldDescriptor Then
                  bAllCompany = False
                  Exit For
                End If
              Next
              If bAllCompany Then
                HostApplication.ApplicationState.CurrentCompanyList.Sort(CType(value, SortCriteria()))
              Else
                EntitySortCriteriaExtended = CType(value, SortCriteria())
              End If
            Else
              bSave = False
            End If

          Case ACTData.ACTTableName.Group
            If HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then
              Dim bAllGroup As Boolean = True
              For Each oSort As SortCriteria In value
                If Not TypeOf oSort.Property Is GroupFieldDescriptor Then
                  bAllGroup = False
                  Exit For
                End If
              Next
              If bAllGroup Then
                HostApplication.ApplicationState.CurrentGroupList.Sort(CType(value, SortCriteria()))
              Else
                EntitySortCriteriaExtended = CType(value, SortCriteria())
              End If
            Else
              ' With no current group list, the two membership views still keep their sort locally
              ' and save it. Any other group view drops the sort and skips saving. The name
              ' comparison ignores case.
              If EntityDisplayName.ToUpper() = "Group_Membership".ToUpper() Then
                EntitySortCriteriaExtended = CType(value, SortCriteria())
              ElseIf EntityDisplayName.ToUpper() = "Company_Membership".ToUpper() Then
                EntitySortCriteriaExtended = CType(value, SortCriteria())
              Else
                bSave = False
              End If
            End If

          Case ACTData.ACTTableName.Opportunity
            If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then
              Dim bAllOpportunity As Boolean = True
              ' A criterion rules out the native opportunity sort if its Property is a company,
              ' contact or group descriptor, or is not a MutableEntityFieldDescriptor at all.
              For Each oSort As SortCriteria In value
                If TypeOf oSort.Property Is CompanyFieldDescriptor Then
                  bAllOpportunity = False
                  Exit For
                End If
                If TypeOf oSort.Property Is ContactFieldDescriptor Then
                  bAllOpportunity = False
                  Exit For
                End If
                If TypeOf oSort.Property Is GroupFieldDescriptor Then
                  bAllOpportunity = False
                  Exit For
                End If
                If Not TypeOf oSort.Property Is MutableEntityFieldDescriptor Then
                  bAllOpportunity = False
                  Exit For
                End If
              Next
              ' The host opportunity list is sorted only when EntityTabMode is None. In any tab
              ' mode the sort stays local, even when every criterion qualifies.
              If EntityTabMode = GallanexEnumorators.EntityTabMode.None Then
                If bAllOpportunity Then
                  HostApplication.ApplicationState.CurrentOpportunities.Sort(CType(value, SortCriteria()))
                Else
                  EntitySortCriteriaExtended = CType(value, SortCriteria())
                End If
              Else
                EntitySortCriteriaExtended = CType(value, SortCriteria())
              End If
            Else
              ' Unlike the other list tables, a missing opportunity list still keeps the sort
              ' locally, though it is not saved.
              EntitySortCriteriaExtended = CType(value, SortCriteria())
              bSave = False
            End If

          Case ACTData.ACTTableName.Product_Service
            CurrentProduct_ServiceSort = CType(value, SortCriteria())

          Case ACTData.ACTTableName.Activity
            CurrentActivitySort = CType(value, SortCriteria())

          Case ACTData.ACTTableName.CustomTable
            CustomTableSortCriteria = CType(value, SortCriteria())

          ' HistoryExtended and History both write CurrentHistorySort.
          Case ACTData.ACTTableName.HistoryExtended
            CurrentHistorySort = CType(value, SortCriteria())

          Case ACTData.ACTTableName.History
            CurrentHistorySort = CType(value, SortCriteria())

          Case ACTData.ACTTableName.Note
            CurrentNoteSort = CType(value, SortCriteria())

        End Select

        ' An exception thrown above jumps to the Catch and skips this call, so a failed cast or
        ' sort is never saved.
        If bSave Then SaveSortCriteriaToPreference()
      Catch ex As Exception
        LogError.Write(ex, "EntitySortCriteria")
      End Try
    End Set
  End Property

  ''' <summary>
  ''' Removes the sort for the current table. Host lists are re-sorted with a null criteria array,
  ''' and local fields are set to Nothing. EntitySortCriteriaExtended is not touched, so for
  ''' Contact, Company, Group and Opportunity the getter keeps returning it until the setter runs
  ''' again. Tables with no case here, such as Product_Service and Extended, keep their sort.
  ''' </summary>
  Private Sub EntitySortCriteriaClear()
    Try
      If HostApplication IsNot Nothing Then
        Select Case HostTableName
          Case ACTData.ACTTableName.Contact
            ' CType(Nothing, SortCriteria()) gives the Nothing a SortCriteria() type, so the call
            ' binds to the array overload of Sort.
            If HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then HostApplication.ApplicationState.CurrentContactList.Sort(CType(Nothing, SortCriteria()))

          Case ACTData.ACTTableName.Company
            If HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then HostApplication.ApplicationState.CurrentCompanyList.Sort(CType(Nothing, SortCriteria()))

          Case ACTData.ACTTableName.Group
            If HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then HostApplication.ApplicationState.CurrentGroupList.Sort(CType(Nothing, SortCriteria()))

          Case ACTData.ACTTableName.Opportunity
            If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then HostApplication.ApplicationState.CurrentOpportunities.Sort(CType(Nothing, SortCriteria()))

          Case ACTData.ACTTableName.Activity
            CurrentActivitySort = Nothing

          Case ACTData.ACTTableName.CustomTable
            CustomTableSortCriteria = Nothing

          Case ACTData.ACTTableName.History
            CurrentHistorySort = Nothing

          Case ACTData.ACTTableName.Note
            CurrentNoteSort = Nothing

        End Select
      End If
    Catch ex As Exception
      LogError.Write(ex, "EntitySortCriteriaClear")
    End Try
  End Sub

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' Fixed at False, so anything gated on it stays off.
  ''' </summary>
  Private ReadOnly Property ShowActColorRules As Boolean
    Get
      Return False
    End Get
  End Property

  Private ReadOnly Property ColorRulesFields As String
    Get
      Return ""
    End Get
  End Property


  ''' <summary>
  ''' Builds the full path of the toolbar layout XML for the current view mode. Example: TabMode
  ''' with Company_Companies, shared preferences off, database Sales and EntityName Company gives
  ''' PreferenceFolder &amp; "CurrentDatabase\Sales\Company\CompanyDetails.Toolbar.v11.0.xml". The
  ''' folder values are joined directly, so they must end with a path separator.
  ''' </summary>
  Public ReadOnly Property ToolbarFileName As String
    Get
      Dim sConfig As String = "ListView.Toolbar.v11.0.xml"

      Select Case EntityViewMode
        Case GallanexEnumorators.EntityViewMode.PicklistMode
          sConfig = "PickList.Toolbar.8.0.xml"

        Case GallanexEnumorators.EntityViewMode.Explorer_BaseOnly
          sConfig = "ListView.Toolbar.8.0.xml"

        Case GallanexEnumorators.EntityViewMode.TabMode
          Select Case EntityTabMode
            Case GallanexEnumorators.EntityTabMode.Contact_Contacts
              sConfig = "ContactDetails.Toolbar.v11.0.xml"

            Case GallanexEnumorators.EntityTabMode.Company_Companies
              sConfig = "CompanyDetails.Toolbar.v11.0.xml"

            Case GallanexEnumorators.EntityTabMode.Group_Groups
              sConfig = "GroupDetails.Toolbar.v11.0.xml"

            Case GallanexEnumorators.EntityTabMode.Opportunities
              sConfig = "OppDetails.Toolbar.v11.0.xml"

            ' Group_Contacts, like any tab mode without a case, keeps the default list toolbar
            ' file set above.
            Case GallanexEnumorators.EntityTabMode.Group_Contacts

          End Select
        Case Else
          sConfig = "ListView.Toolbar.v11.0.xml"
      End Select

      If Preferences.SharedPreferences Then
        Return Preferences.PreferenceFolderShared & EntityName & "\" & sConfig
      Else
        Return Preferences.PreferenceFolder & "CurrentDatabase\" & Preferences.CurrentDatabaseName & "\" & EntityName & "\" & sConfig
      End If

    End Get

  End Property

#Region "SubEntities"

  ''' <summary>
  ''' Created on first access and cached in _EntityManagerExtended. A Nothing result is not cached,
  ''' so the lookup runs again on the next access.
  ''' </summary>
  Private ReadOnly Property EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      If _EntityManagerExtended Is Nothing Then
        _EntityManagerExtended = CustomSubEntity.GetEntityManager(Me.HostFramework, GALLANEX_EXTENDED_ACTIVITY)
      End If
      Return _EntityManagerExtended
    End Get
  End Property

  ''' <summary>
  ''' This property and EntityManagerRelations fill the same _EntityManagerRelation field, so
  ''' whichever is read first creates the manager the other returns.
  ''' </summary>
  Private ReadOnly Property EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      If _EntityManagerRelation Is Nothing Then
        _EntityManagerRelation = CustomSubEntity.GetEntityManager(Me.HostFramework, GALLANEX_RELATION_ENTITY_NAME)
      End If
      Return _EntityManagerRelation
    End Get
  End Property




  ''' <summary>
  ''' Returns the resolved manager's entity name when a manager exists; otherwise it returns the raw
  ''' name last set, for example when the lookup found nothing.
  ''' </summary>
  Public Property EntityNameParent As String
    Get
      If EntityManagerParent IsNot Nothing Then
        Return EntityManagerParent.ManagedEntity.Name
      Else
        Return _EntityNameParent
      End If
    End Get
    Set(value As String)
      _EntityNameParent = value
    End Set
  End Property
  ''' <summary>
  ''' Resolves the manager for _EntityNameParent once and caches it. Setting EntityNameParent later
  ''' does not replace a manager already cached. Returns Nothing while no parent name has been set.
  ''' </summary>
  Private ReadOnly Property EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      If _EntityNameParent IsNot Nothing Then
        If _EntityManagerParent Is Nothing Then _EntityManagerParent = CustomSubEntity.GetEntityManager(Me.HostFramework, _EntityNameParent)
        Return _EntityManagerParent
      Else
        Return Nothing
      End If
    End Get
  End Property

  Private ReadOnly Property EntityManagerRelations As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      If GALLANEX_RELATION_ENTITY_NAME IsNot Nothing Then
        If _EntityManagerRelation Is Nothing Then _EntityManagerRelation = CustomSubEntity.GetEntityManager(Me.HostFramework, GALLANEX_RELATION_ENTITY_NAME)
        Return _EntityManagerRelation
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' A manager assigned through the setter is returned as is, without checking preferences.
  ''' Otherwise one is built only when the database's ActivityTracking.Switch preference equals
  ''' exactly "TRUE", compared case-sensitively, and ActivityTracking.CustomTable names a custom
  ''' table whose descriptor can be found.
  ''' </summary>
  Friend Property EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      If _EntityManagerProject IsNot Nothing Then
        Return _EntityManagerProject
      Else
        If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
          Dim sCustomTable As String = Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
          If sCustomTable <> String.Empty Then
            If _EntityManagerProject Is Nothing Then
              Dim oDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sCustomTable)
              ' A missing descriptor leaves the field Nothing, so the preference lookups run again
              ' on the next read.
              If oDescriptor IsNot Nothing Then _EntityManagerProject = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oDescriptor)
            End If
            Return _EntityManagerProject
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
      _EntityManagerProject = value
    End Set
  End Property


  ''' <summary>
  ''' This and the name descriptors below are looked up by field name on first use and cached. A
  ''' failed lookup is not cached and is retried on the next read. Each setter lets a caller supply
  ''' a descriptor in place of the lookup.
  ''' </summary>
  Private Property vContactNameFieldDescriptor As ContactFieldDescriptor
    Get
      If _vContactNameFieldDescriptor Is Nothing Then _vContactNameFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.FULLNAME", HostFramework)
      Return _vContactNameFieldDescriptor
    End Get
    Set(value As ContactFieldDescriptor)
      _vContactNameFieldDescriptor = value
    End Set
  End Property

  Private Property vCompanyNameFieldDescriptor As CompanyFieldDescriptor
    Get
      If _vCompanyNameFieldDescriptor Is Nothing Then _vCompanyNameFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.COMPANY", HostFramework)
      Return _vCompanyNameFieldDescriptor
    End Get
    Set(value As CompanyFieldDescriptor)
      _vCompanyNameFieldDescriptor = value
    End Set
  End Property

  Private Property vGroupNameFieldDescriptor As GroupFieldDescriptor
    Get
      If _vGroupNameFieldDescriptor Is Nothing Then _vGroupNameFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY("TBL_GROUP.NAME", HostFramework)
      Return _vGroupNameFieldDescriptor
    End Get
    Set(value As GroupFieldDescriptor)
      _vGroupNameFieldDescriptor = value
    End Set
  End Property

  Private Property vOpportunityNameFieldDescriptor As MutableEntityFieldDescriptor
    Get
      If _vOpportunityNameFieldDescriptor Is Nothing Then _vOpportunityNameFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "TBL_OPPORTUNITY.NAME")
      ' Falls back to a second field name when the table-qualified lookup finds nothing.
      If _vOpportunityNameFieldDescriptor Is Nothing Then _vOpportunityNameFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "OPPORTUNITY NAME")
      Return _vOpportunityNameFieldDescriptor
    End Get
    Set(value As MutableEntityFieldDescriptor)
      _vOpportunityNameFieldDescriptor = value
    End Set
  End Property


  Private Property vHistoryNameFieldDescriptor As HistoryFieldDescriptor
    Get
      If _vHistoryNameFieldDescriptor Is Nothing Then _vHistoryNameFieldDescriptor = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("HISTORY REGARDING", HostFramework)
      Return _vHistoryNameFieldDescriptor
    End Get
    Set(value As HistoryFieldDescriptor)
      _vHistoryNameFieldDescriptor = value
    End Set
  End Property
  Private Property vNoteNameFieldDescriptor As NoteFieldDescriptor
    Get
      If _vNoteNameFieldDescriptor Is Nothing Then _vNoteNameFieldDescriptor = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("NOTE.NOTE", HostFramework)
      Return _vNoteNameFieldDescriptor
    End Get
    Set(value As NoteFieldDescriptor)
      _vNoteNameFieldDescriptor = value
    End Set
  End Property


#End Region

#Region "BindingSource"
  Private Property EntityBindingSource As BindingSource
    Get
      Return _EntityBindingSource
    End Get
    Set(value As BindingSource)
      _EntityBindingSource = value
    End Set
  End Property

#End Region

#End Region

#Region "ImageLists"
  ''' <summary>
  ''' Two-image lists keyed "True" and "False", so a Boolean's string form selects the image. This
  ''' list uses the tab check-box bitmaps and the next one uses the preference check-box bitmaps.
  ''' Each is built once, on first access.
  ''' </summary>
  Private ReadOnly Property ImageListTrueFalse As ImageList
    Get
      If _ImageListYesNo Is Nothing Then
        _ImageListYesNo = New ImageList
        _ImageListYesNo.Images.Add("True", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("TabCheckBox_ON.bmp"))
        _ImageListYesNo.Images.Add("False", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("TabCheckBox_OFF.bmp"))
      End If
      Return _ImageListYesNo
    End Get
  End Property

  Private ReadOnly Property ImageListTrueFalsePrefs As ImageList
    Get
      If _ImageListYesNoPref Is Nothing Then
        _ImageListYesNoPref = New ImageList
        _ImageListYesNoPref.Images.Add("True", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("CheckBox_ON.bmp"))
        _ImageListYesNoPref.Images.Add("False", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("CheckBox_OFF.bmp"))
      End If
      Return _ImageListYesNoPref
    End Get
  End Property

#End Region

#Region "Toolbar Methods"

  ''' <summary>
  ''' Registers a named button with the bar manager without linking it to any bar, so menus can find
  ''' it by name. If any manager item already uses the key, the call does nothing. ico must not be
  ''' Nothing: ToBitmap would throw, the error is only logged, and no item is added.
  ''' </summary>
  Public Sub AddPopupMenuItem(ByVal sKey As String, ByVal sText As String, ByVal ico As Icon)
    Try
      Dim bAddButton As Boolean = True
      ' Every manager item is read as a BarItem while scanning, so items of any kind are compared
      ' by Name.
      For Each mnuBarItem As Global.DevExpress.XtraBars.BarItem In BarManager.Items
        If mnuBarItem.Name = sKey Then
          bAddButton = False
        End If
      Next
      If bAddButton = True Then
        Dim uiToolbarItemV8 = New Global.DevExpress.XtraBars.BarButtonItem
        uiToolbarItemV8.Name = sKey
        uiToolbarItemV8.Caption = sText
        uiToolbarItemV8.Glyph = ico.ToBitmap
        uiToolbarItemV8.LargeGlyph = ico.ToBitmap
        BarManager.Items.Add(uiToolbarItemV8)
      End If
    Catch ex As Exception
      LogError.Write(ex, "AddPopupMenuItem")
    End Try
  End Sub

  ''' <summary>
  ''' Adds a left-aligned caption-and-icon button to uiToolbarV8 unless some manager item already
  ''' has the name sKey. Unlike AddPopupMenuItem, a Nothing icon is allowed and just leaves the
  ''' button without a glyph. The change sits between BeginUpdate and EndUpdate on both the
  ''' controller and the bar, so the bar is laid out once, after the item is added.
  ''' </summary>
  Public Sub AddToolBarItem(ByVal sKey As String, ByVal sText As String, ByVal ico As Icon)
    Try
      Dim bAddButton As Boolean = True
      ' Items are late-bound as Object here, so Name is resolved at run time.
      For Each itmMem As Object In BarManager.Items
        If itmMem.Name = sKey Then
          bAddButton = False
        End If
      Next
      If bAddButton = True Then
        BarAndDockingController1.BeginUpdate()
        uiToolbarV8.BeginUpdate()
        Dim uiToolbarItemV8 As DevExpress.XtraBars.BarButtonItem = New DevExpress.XtraBars.BarButtonItem
        uiToolbarItemV8.Name = sKey
        uiToolbarItemV8.Caption = sText
        uiToolbarItemV8.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        uiToolbarItemV8.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        If ico IsNot Nothing Then
          uiToolbarItemV8.Glyph = ico.ToBitmap
          uiToolbarItemV8.LargeGlyph = ico.ToBitmap
        End If

        uiToolbarV8.AddItem(uiToolbarItemV8)

        uiToolbarItemV8.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left

        uiToolbarV8.EndUpdate()
        BarAndDockingController1.EndUpdate()

      End If
    Catch ex As Exception
      LogError.Write(ex, "AddToolBarItem:ico")
    End Try
  End Sub
  ''' <summary>
  ''' Adds a left-aligned drop-down to uiToolbarV8 with one right-aligned button per dictionary
  ''' entry. Each entry's key becomes the button's Name and its value the Caption, in the
  ''' dictionary's enumeration order. Only sKey is checked for duplicates, not the sub-item keys. A
  ''' Nothing dictionary throws inside the loop, and the error is only logged.
  ''' </summary>
  Public Sub AddToolBarSubItem(ByVal sKey As String, ByVal sText As String, ByVal dicSubItems As Dictionary(Of String, String), ByVal ico As Icon)
    Try
      Dim bAddButton As Boolean = True
      For Each itmMem As Object In BarManager.Items
        If itmMem.Name = sKey Then
          bAddButton = False
        End If
      Next
      If bAddButton = True Then
        BarAndDockingController1.BeginUpdate()
        uiToolbarV8.BeginUpdate()
        Dim uiToolbarItemV8 = New Global.DevExpress.XtraBars.BarSubItem
        uiToolbarItemV8.Name = sKey
        uiToolbarItemV8.Caption = sText
        uiToolbarItemV8.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        uiToolbarItemV8.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        For Each itm As KeyValuePair(Of String, String) In dicSubItems

          Dim barSubItemV8 = New Global.DevExpress.XtraBars.BarButtonItem

          barSubItemV8.Name = itm.Key
          barSubItemV8.Caption = itm.Value
          barSubItemV8.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
          barSubItemV8.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph

          uiToolbarItemV8.AddItem(barSubItemV8)
          barSubItemV8.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Next
        uiToolbarV8.AddItem(uiToolbarItemV8)

        uiToolbarItemV8.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        uiToolbarV8.EndUpdate()
        BarAndDockingController1.EndUpdate()
      End If
    Catch ex As Exception
      LogError.Write(ex, "AddToolBarItem:ico")
    End Try
  End Sub

#End Region


End Class
