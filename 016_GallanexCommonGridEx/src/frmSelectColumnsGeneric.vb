' Runs a dialog for choosing which columns of a GridEX grid are shown and in what order, with two
' ArrayLists acting as the working model. mVisibleFields holds the shown columns and
' mAvailableFields the offered but hidden ones, each entry an ObjectNamed that pairs a
' GridEXColumn with a caption. The constructor stores the host objects and sets the entity
' checkboxes from the table type. It then fills the parent and child combos and builds both lists
' from the grid. Add, Remove and Move edit only the lists in memory, and SaveSelectedFields later
' writes Visible and Position back onto the grid columns. Every option handler saves before it
' rebuilds, because PopulateListsSQL clears the lists and reads them back from the grid.
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.Objects
Imports Act.Framework
Imports Gallanex.Common.Utilities

Public Class frmSelectColumnsGeneric

#Region "Variables"
    ''' <summary>
    ''' Hidden columns offered for adding, bound to lbAvail. Each ObjectNamed's Value is the
    ''' GridEXColumn and its Text is the caption shown in the list.
    ''' </summary>
    Private mAvailableFields As New ArrayList
    ''' <summary>
    ''' Shown columns, bound to lbVisible. The order of this list becomes each column's Position
    ''' when SaveSelectedFields runs.
    ''' </summary>
    Private mVisibleFields As New ArrayList
    ''' <summary>
    ''' The grid being edited. Its columns are changed in place, by the
    ''' AddColumnsFromFieldDescriptors calls and by SaveSelectedFields.
    ''' </summary>
    Private _GridEx As Janus.Windows.GridEX.GridEX
    Private _Preferences As Preferences_Impact
    Private _oDSsubItems As DataSet
    ''' <summary>
    ''' PopulateEntities reads its "CustomViews" table and expects each row to have Name and
    ''' DisplayName columns.
    ''' </summary>
    Private _oDSEntities As DataSet
    Private _IncludeWebServices As Boolean = False
    Private _IncludeCustomFields As Boolean = False
    Private _EntityName As String = String.Empty
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Compared against ACTData.ACTTableName values in the constructor, and cast to that enum when
    ''' a column is edited.
    ''' </summary>
    Private HostDatabasesType As Object
    Public AssemblyInfo As New AssemblyInfo
    Private _SQLMode As Boolean = False
#End Region

#Region "Properties"

    Private Property Preferences() As Gallanex.Common.Classes.Preferences_Impact
        Get
            Return _Preferences
        End Get

        Set(ByVal Value As Gallanex.Common.Classes.Preferences_Impact)
            _Preferences = Value
        End Set
    End Property

    Private Property oDSSubItems() As DataSet
        Get
            Return _oDSsubItems
        End Get

        Set(ByVal Value As DataSet)
            _oDSsubItems = Value
        End Set
    End Property

    Private Property oDSEntities() As DataSet
        Get
            Return _oDSEntities
        End Get

        Set(ByVal Value As DataSet)
            _oDSEntities = Value
        End Set
    End Property

    Private Property GridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _GridEx
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            _GridEx = Value
        End Set
    End Property


    Private Property IncludeCustomFields() As Boolean
        Get
            Return _IncludeCustomFields
        End Get
        Set(ByVal Value As Boolean)
            _IncludeCustomFields = Value
        End Set
    End Property

    Private Property IncludeWebServices() As Boolean
        Get
            Return _IncludeWebServices
        End Get
        Set(ByVal Value As Boolean)
            _IncludeWebServices = Value
        End Set
    End Property

    ''' <summary>
    ''' Prefers the managed entity's display name whenever a manager is set. Otherwise it falls back
    ''' to the name passed in.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return Me.EntityManager.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The getter ignores the stored value once EntityManager is set, so the setter only matters
    ''' when there is no manager. Column DataMember prefixes are matched against this name.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return Me.EntityManager.ManagedEntity.Name
            Else
                Return _EntityName
            End If
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property
#End Region

#Region "Initialisation"

    ''' <summary>
    ''' EntityManager and Preferences arrive as Object and are converted on assignment to their
    ''' typed properties. They must be a CustomSubEntityManager(Of CustomSubEntityGallanex) or
    ''' Nothing, and a Preferences_Impact respectively, or the assignment throws.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal Gridex As Janus.Windows.GridEX.GridEX, ByVal HostDatabasesType As Object, ByVal EntityName As String, ByVal EntityManager As Object, ByVal oDSSubItems As DataSet, ByVal oDSEntities As DataSet, ByVal Preferences As Object)
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' EntityName is stored before EntityManager, but the caption below reads the getter after
        ' both are set. The title therefore shows the manager's entity name when a manager is
        ' given.
        Me.HostDatabasesType = HostDatabasesType
        Me.GridEx = Gridex
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.oDSSubItems = oDSSubItems
        Me.oDSEntities = oDSEntities
        Me.Preferences = Preferences
        Me.Text = Me.EntityName & " columns layout"


        ' For single-entity types, the matching checkbox is forced on and locked, so that entity's
        ' columns always reach the field chooser. Custom shows the selector panel but disabled.
        ' Any type not listed throws before either list is built.
        Select Case Me.HostDatabasesType
            Case ACTData.ACTTableName.Contact
                Me.chkShowContact.Checked = True
                Me.chkShowContact.Enabled = False
                pnlSelectors.Visible = False

            Case ACTData.ACTTableName.Custom
                Me.pnlSelectors.Enabled = False
                Me.chkShowContact.Checked = True
                Me.chkShowContact.Enabled = False
                pnlSelectors.Visible = True

            Case ACTData.ACTTableName.Company
                Me.chkShowCompany.Checked = True
                Me.chkShowCompany.Enabled = False
                pnlSelectors.Visible = False

            Case ACTData.ACTTableName.Group
                Me.chkShowGroup.Checked = True
                Me.chkShowGroup.Enabled = False
                pnlSelectors.Visible = False

            Case ACTData.ACTTableName.Opportunity
                Me.chkShowOpportunity.Checked = True
                Me.chkShowOpportunity.Enabled = False
                pnlSelectors.Visible = False

            Case ACTData.ACTTableName.ContactFunds
                pnlSelectors.Visible = True

            Case ACTData.ACTTableName.Contact_Company
                pnlSelectors.Visible = True

            Case ACTData.ACTTableName.User
                pnlSelectors.Visible = False

            ' Entity is the only case that reads EntityManager here, so it requires a manager.
            Case ACTData.ACTTableName.Entity
                pnlSelectors.Visible = True


                ' ParentEntity is treated as a flag set, and each line masks out one flag. For
                ' example, a value of Contact Or Company makes LContact and LCompany True and the
                ' other two False, so only those two checkboxes can be toggled.
                Dim LContact As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And ParentEntities.Contact) = ParentEntities.Contact
                Dim LCompany As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And ParentEntities.Company) = ParentEntities.Company
                Dim LGroup As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And ParentEntities.Group) = ParentEntities.Group
                Dim LOpportunity As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And ParentEntities.Opportunity) = ParentEntities.Opportunity

                Me.chkShowContact.Enabled = LContact
                Me.chkShowCompany.Enabled = LCompany
                Me.chkShowGroup.Enabled = LGroup
                Me.chkShowOpportunity.Enabled = LOpportunity

            ' The constructor fails here, so no dialog is created for an unsupported type.
            Case Else
                Throw New Exception("Customize Columns Error: DatabasesType is not supported. " & _
                                    "Type=" & Me.HostDatabasesType.ToString())

        End Select


        ' Each population step is wrapped separately, so a failure is logged and the dialog still
        ' opens with whatever was filled.
        Try
            Me.PopulateEntities()
        Catch ex As Exception
            LogError.Write(ex, "PopulateEntities")
        End Try


        Try
            Me.PopulateListsSQL(False)
        Catch ex As Exception
            LogError.Write(ex, "PopulateListsSQL")
        End Try

        ' The handlers are attached only after the constructor has set Checked values and built
        ' the lists, so those settings do not trigger save-and-rebuild cycles. The combo handlers
        ' use Handles and are already live at this point.
        AddHandler Me.chkShowSystemFields.CheckedChanged, AddressOf Me.chkShowSystemFields_CheckedChanged
        AddHandler Me.chkShowTableNames.CheckedChanged, AddressOf Me.chkShowTableNames_CheckedChanged
        AddHandler Me.chkShowContact.CheckedChanged, AddressOf Me.chkShowContact_CheckedChanged
        AddHandler Me.chkShowCompany.CheckedChanged, AddressOf Me.chkShowCompany_CheckedChanged
        AddHandler Me.chkShowGroup.CheckedChanged, AddressOf Me.chkShowGroup_CheckedChanged
        AddHandler Me.chkShowOpportunity.CheckedChanged, AddressOf Me.chkShowOpportunity_CheckedChanged
        AddHandler Me.chkShowParent.CheckedChanged, AddressOf Me.chkShowParent_CheckedChanged
        AddHandler Me.chkShowChild.CheckedChanged, AddressOf Me.chkShowChild_CheckedChanged

    End Sub
#End Region


  ''' <summary>
  ''' Fills both combos with "(none)" plus every custom view except the current entity. It labels
  ''' the entity checkboxes from preferences and tries to preselect a child entity from the grid's
  ''' root table Tag.
  ''' </summary>
  Private Sub PopulateEntities()
    Try

      'populate the combo list with the parent entities
      Me.UiCboDisplayParent.Items.Clear()
      'populate the combo list with the child entities
      Me.UiCboDisplayChildren.Items.Clear()

      ' The checkbox labels come from preference keys, so they follow the configured entity names
      ' rather than the designer text.
      Me.chkShowContact.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
      Me.chkShowCompany.Text = Preferences.GetValue("ACT.Entity.Company.Text")
      Me.chkShowGroup.Text = Preferences.GetValue("ACT.Entity.Group.Text")
      Me.chkShowOpportunity.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")

      Dim lab_Contact_included As Boolean = False
      Dim lab_Company_Included As Boolean = False
      Dim lab_Group_Included As Boolean = False

      ' we always want to show / have the (none) option
      Me.UiCboDisplayParent.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("", "(none)"))
      ' "(none)" sits at index 0 of both combos with an empty value. The Tag match below skips it,
      ' because an empty suffix is rejected.
      Me.UiCboDisplayChildren.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("", "(none)"))

      'for each row in a dataset add it to the combo list
      For lRowcount As Integer = 0 To Me.oDSEntities.Tables("CustomViews").Rows.Count - 1
        Dim rCustomView As DataRow = Me.oDSEntities.Tables("CustomViews").Rows(lRowcount)

        ' Views are added only when a custom entity manager exists, so without one both combos
        ' hold only "(none)". The case-insensitive name test keeps the current entity from being
        ' offered as its own parent or child.
        If Me.EntityManager IsNot Nothing Then
          If Not (rCustomView("Name").ToUpper() = Me.EntityName.ToUpper()) Then
            Me.UiCboDisplayParent.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(rCustomView("Name"), CStr(rCustomView("DisplayName"))))
            Me.UiCboDisplayChildren.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(rCustomView("Name"), CStr(rCustomView("DisplayName"))))
          End If
        End If
      Next
      Me.UiCboDisplayParent.DisplayMember = "Name"
      Me.UiCboDisplayParent.DataMember = "Value"

      Me.UiCboDisplayChildren.DisplayMember = "Name"
      Me.UiCboDisplayChildren.DataMember = "Value"

      ' The part of the Tag after the first "|" is taken as an entity name. For example,
      ' "ParentEntityName|Tasks" gives "Tasks". With no "|", IndexOf returns -1 and Substring(0)
      ' yields the whole Tag.
      If Not Me.GridEx.RootTable.Tag Is Nothing Then

        Dim lcount As Integer = 0
        'ok lets see if we can select the appropriate option based on the selected grid Tag
        For Each lColumn As Janus.Windows.EditControls.UIComboBoxItem In UiCboDisplayParent.Items
          ' lcount indexes the parent combo, but the result is applied to the children combo. This
          ' works only because both combos were filled with the same items in the same order.
          If CType(lColumn.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value = Me.GridEx.RootTable.Tag.ToString().Substring(Me.GridEx.RootTable.Tag.ToString().IndexOf("|") + 1) Then
            If Not Me.GridEx.RootTable.Tag.ToString().Substring(Me.GridEx.RootTable.Tag.ToString().IndexOf("|") + 1) = String.Empty Then

              ' Setting SelectedIndex raises UiCboDisplayChildren_SelectedIndexChanged, which
              ' saves and rebuilds the lists. Checking chkShowChild does not yet raise its
              ' handler, because that handler is attached later in the constructor.
              UiCboDisplayChildren.SelectedIndex = lcount
              Me.UiCboDisplayChildren.Enabled = True
              chkShowChild.Checked = True
              Exit For
            End If
          End If
          lcount = lcount + 1
        Next
      End If

    Catch ex As Exception
      LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
    End Try
  End Sub

    ''' <summary>
    ''' Rebuilds both lists from the grid's current column state. lUpdateCaption is passed to every
    ''' AddColumnsFromFieldDescriptors call, and only the refresh button passes True. The lists are
    ''' rebound and the warning updated even if the build throws part way.
    ''' </summary>
    Public Sub PopulateListsSQL(ByVal lUpdateCaption As Boolean)
        Try
            Me.lblSpeedWarning.Visible = False
            ' Anything not yet written back by SaveSelectedFields is lost here, which is why every
            ' option handler saves first.
            Me.mAvailableFields.Clear()
            Me.mVisibleFields.Clear()
            'this code adds any user defined fields to the Gridex
            If Not Me.EntityManager Is Nothing Then
                ' The current custom entity's own fields are added to the grid first.
                CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, Me.EntityManager, False, False, lUpdateCaption)
            End If

            If Me.chkShowContact.Checked = True Then
                If Not Me.EntityManager Is Nothing Then
                    ' The fourth argument differs depending on whether a custom entity manager
                    ' exists.
                    Contacts.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, True, lUpdateCaption)
                Else
                    Contacts.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, False, lUpdateCaption)
                End If
            End If

            If Me.chkShowCompany.Checked = True Then
                Companies.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, lUpdateCaption)
            End If

            If Me.chkShowGroup.Checked = True Then
                Groups.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, lUpdateCaption)
            End If

            If Me.chkShowOpportunity.Checked = True Then
                Opportunities.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, lUpdateCaption)
            End If

            ' This value is kept when no parent is chosen. The parent branch further down then
            ' matches only DataMembers starting with this literal followed by a space.
            Dim lParentEntityName As String = "NO_PARENT_ENTITY_SELECTED_XYZ"
            If Me.chkShowParent.Checked = True Then
                'set the column captions to not include the column name
                If Not Me.UiCboDisplayParent.SelectedIndex = -1 Then
                    lParentEntityName = CType(CType(Me.UiCboDisplayParent.SelectedItem, Janus.Windows.EditControls.UIComboBoxItem).Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value
                    Dim lcustomEntitydescriptor As CustomEntityDescriptor = Nothing
                    lcustomEntitydescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CStr(lParentEntityName))
                    Dim lCustomSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = _
                        CustomSubEntity.GetEntityManager(HostFramework, CStr(lParentEntityName))
                    ' Parent columns are added only when a manager comes back for the chosen name.
                    If Not lCustomSubEntityManager Is Nothing Then
                        CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, lCustomSubEntityManager, False, False, lUpdateCaption)
                    End If
                End If
            End If


            Dim lColumn As Janus.Windows.GridEX.GridEXColumn
            ' First pass: each column's ShowInFieldChooser is set from its DataMember prefix, the
            ' table name followed by a space.
            For Each lColumn In Me.GridEx.RootTable.Columns
                If lColumn.Key.ToUpper.Contains("NO USERS") Then
                    Dim lkey = ""
                End If

                ' Columns outside the current entity start with ShowInFieldChooser equal to
                ' Visible. A hidden foreign column stays out unless a later branch turns it on.
                If Not lColumn.DataMember.ToString().ToUpper.StartsWith(Me.EntityName.ToUpper() & " ") Then
                    lColumn.ShowInFieldChooser = lColumn.Visible
                End If
                ' The first word of a DataMember that contains a space is rewritten in upper case
                ' and the rest is left alone. For example, "Contact Name" becomes "CONTACT Name".
                If Not lColumn.DataMember.IndexOf(" ") = -1 Then
                    If lColumn.DataMember.Substring(0, lColumn.DataMember.IndexOf(" ")).ToUpper & lColumn.DataMember.Substring(lColumn.DataMember.IndexOf(" ")).ToUpper = lColumn.DataMember.ToUpper Then
                        lColumn.DataMember = lColumn.DataMember.Substring(0, lColumn.DataMember.IndexOf(" ")).ToUpper & lColumn.DataMember.Substring(lColumn.DataMember.IndexOf(" "))
                    End If
                End If

                ' The branches are tested in order and the first match wins. If an entity's
                ' columns belong to a checked entity, all of them are offered. Otherwise only the
                ' already visible ones stay in the chooser.
                If lColumn.DataMember.ToString().ToUpper.StartsWith("CONTACT ".ToString().ToUpper()) Then
                    If Me.chkShowContact.Checked Then
                        lColumn.ShowInFieldChooser = True
                    Else
                        lColumn.ShowInFieldChooser = lColumn.Visible
                    End If
                ElseIf lColumn.DataMember.ToString().ToUpper.StartsWith("COMPANY ".ToString().ToUpper()) Then
                    If Me.chkShowCompany.Checked Then
                        lColumn.ShowInFieldChooser = True
                    Else
                        lColumn.ShowInFieldChooser = lColumn.Visible
                    End If

                ElseIf lColumn.DataMember.ToString().ToUpper.StartsWith("GROUP ".ToString().ToUpper()) Then
                    If Me.chkShowGroup.Checked Then
                        lColumn.ShowInFieldChooser = True
                    Else
                        lColumn.ShowInFieldChooser = lColumn.Visible
                    End If


                ElseIf lColumn.DataMember.ToString().ToUpper.StartsWith("OPPORTUNITY ".ToString().ToUpper()) Then
                    If Me.chkShowOpportunity.Checked Then
                        lColumn.ShowInFieldChooser = True
                    Else
                        lColumn.ShowInFieldChooser = lColumn.Visible
                    End If

                ElseIf lColumn.DataMember.ToString().ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                    If Me.chkShowSystemFields.Checked Then
                        lColumn.ShowInFieldChooser = True
                    Else
                        If (lColumn.Tag Is Nothing) = False Then
                            lColumn.ShowInFieldChooser = True
                        End If
                    End If
                ElseIf lColumn.DataMember.ToString().ToUpper.StartsWith(lParentEntityName.ToString().ToUpper & " ") Then
                    'this is for the parent
                    If Me.chkShowParent.Checked Then
                        lColumn.ShowInFieldChooser = True
                    Else
                        lColumn.ShowInFieldChooser = lColumn.Visible
                    End If
                Else
                    ' Columns of any other table keep their visibility as their chooser flag.
                    lColumn.ShowInFieldChooser = lColumn.Visible
                End If
            Next

            Dim lColumncount As Integer
            ' Second pass: columns are walked by display position, so mVisibleFields starts out in
            ' the grid's current column order.
            For lColumncount = 0 To Me.GridEx.RootTable.Columns.Count - 1
                Dim lcolumn1 As Janus.Windows.GridEX.GridEXColumn = Me.GridEx.RootTable.Columns.GetColumnInPosition(lColumncount)
                If lcolumn1.ShowInFieldChooser = True Then
                    'we want to see these columns
                    If lcolumn1.Visible = True Then
                        Dim Caption As String = lcolumn1.Caption

                        ' Captions are prefixed with a table name: the Tag's Name for a
                        ' FieldDescriptor, otherwise its TableName, both read late-bound. Then
                        ' "TBL_" and "CUST_" are stripped in that order. For example,
                        ' "TBL_CUST_ORDERS Total" becomes "CUST_ORDERS Total" and then "ORDERS
                        ' Total". A missing Tag or member throws, and the Catch keeps the plain
                        ' caption.
                        If chkShowTableNames.Checked Then
                            Try
                                If TypeOf (lcolumn1.Tag) Is Act.Framework.Database.FieldDescriptor Then
                                    Caption = lcolumn1.Tag.Name.ToString.ToUpper & " " & Caption
                                Else
                                    Caption = lcolumn1.Tag.TableName.ToString.ToUpper & " " & Caption
                                End If
                                If Caption.StartsWith("TBL_") Then
                                    Caption = Caption.Substring(4)
                                End If

                                If Caption.StartsWith("CUST_") Then
                                    Caption = Caption.Substring(5)
                                End If
                            Catch ex As Exception
                                Caption = lcolumn1.Caption
                            End Try
                        End If
                        Me.mVisibleFields.Add(New ObjectNamed(lcolumn1, Caption))
                    Else 'we don;t want to see these coloumns, but do want to add some to it
                        'do we want to show system fields ?
                        If Not chkShowSystemFields.Checked Then
                            Dim lfound As Boolean = True
                            If CType(lcolumn1.DataMember, String).ToUpper.Contains(" ColorInList".ToUpper) Then
                                lfound = False
                            End If
                            If CType(lcolumn1.DataMember, String).ToUpper.Contains(" PositionInList".ToUpper) Then
                                lfound = False
                            End If
                            If CType(lcolumn1.DataMember, String).ToUpper.Contains(" PRIVATE".ToUpper) Then
                                lfound = False
                            End If
                            If CType(lcolumn1.DataMember, String).ToUpper.Contains(" ParentEntityID".ToUpper) Then
                                lfound = False
                            End If
                            If CType(lcolumn1.DataMember, String).ToUpper.Contains(" ParentEntityName".ToUpper) Then
                                lfound = False
                            End If
                            If CType(lcolumn1.DataMember, String).ToUpper.Contains(" ChildEntityName".ToUpper) Then
                                lfound = False
                            End If
                            If CType(lcolumn1.DataMember, String).ToUpper.Contains(" ChildEntityID".ToUpper) Then
                                lfound = False
                            End If
                            ' Drops the entity's own ID column. For example, for entity "Tasks"
                            ' this matches "TASKS TASKSID".
                            If CType(lcolumn1.DataMember, String).ToUpper.Contains(Me.EntityName.ToUpper & " " & Me.EntityName.ToUpper & "ID".ToUpper) Then
                                lfound = False
                            End If
                            If lfound Then
                                Dim Caption As String = lcolumn1.Caption
                                If chkShowTableNames.Checked Then
                                    Try
                                        If TypeOf (lcolumn1.Tag) Is Act.Framework.Database.FieldDescriptor Then
                                            Caption = lcolumn1.Tag.Name.ToString.ToUpper & " " & Caption
                                        Else
                                            Caption = lcolumn1.Tag.TableName.ToString.ToUpper & " " & Caption
                                        End If
                                    If Caption.StartsWith("TBL_") Then
                                        Caption = Caption.Substring(4)
                                    End If

                                    If Caption.StartsWith("CUST_") Then
                                        Caption = Caption.Substring(5)
                                    End If
                                Catch ex As Exception
                                    Caption = lcolumn1.Caption
                                End Try
                            End If
                            Me.mAvailableFields.Add(New ObjectNamed(lcolumn1, Caption))
                            End If
                        Else
                            Dim Caption As String = lcolumn1.Caption
                            If chkShowTableNames.Checked Then
                                Try
                                    If TypeOf (lcolumn1.Tag) Is Act.Framework.Database.FieldDescriptor Then
                                        Caption = lcolumn1.Tag.Name.ToString.ToUpper & " " & Caption
                                    Else
                                        Caption = lcolumn1.Tag.TableName.ToString.ToUpper & " " & Caption
                                    End If
                                    If Caption.StartsWith("TBL_") Then
                                        Caption = Caption.Substring(4)
                                    End If

                                    If Caption.StartsWith("CUST_") Then
                                        Caption = Caption.Substring(5)
                                    End If
                                Catch ex As Exception
                                    Caption = lcolumn1.Caption
                                End Try
                            End If
                            Me.mAvailableFields.Add(New ObjectNamed(lcolumn1, Caption))
                        End If
                    End If
                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try
        ' These calls are outside the Try, so the list boxes are rebound even after a logged
        ' failure and show whatever was collected.
        Me.FillAvailableList()
        Me.FillVisibleList()

        Me.DisplayWarning()
    End Sub

    ''' <summary>
    ''' Counts the distinct tables behind the visible columns, taking the DataMember text before the
    ''' first space. More than two tables shows the speed warning. For example, "CONTACT Name",
    ''' "COMPANY Name" and "TASKS Subject" give 3 tables, so the warning appears.
    ''' </summary>
    Private Sub DisplayWarning()

        'Display speed warning
        Try

            'strip 'tables.' from fieldnames then compare to see how many tables exist.
            Dim CheckList As New ArrayList

            For Each lobject As ObjectNamed In mVisibleFields
                Dim lFieldName As String
                ' A DataMember without a space makes Substring(0, -1) throw. The Catch then logs
                ' the error and leaves the label as it was.
                lFieldName = lobject.Value.DataMember.Substring(0, lobject.Value.DataMember.ToUpper.IndexOf(" "))
                If Not CheckList.Contains(lFieldName) Then
                    CheckList.Add(lFieldName)
                End If
            Next


            If CheckList.Count > 2 Then
                Me.lblSpeedWarning.Visible = True
            Else
                Me.lblSpeedWarning.Visible = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:DisplayWarning")
        End Try

    End Sub

    Private Sub FillAvailableList()
        Try
            ' Clearing DataSource first makes re-assigning the same ArrayList instance rebind, so
            ' changes to the list show up.
            Me.lbAvail.DataSource = Nothing
            Me.lbAvail.Sorted = True
            Me.lbAvail.DataSource = Me.mAvailableFields
            ' "Text" is the ObjectNamed caption, the same property read for the edit button label.
            Me.lbAvail.DisplayMember = "Text"
            ' The first item is selected, and Add is enabled only while something is available.
            If Me.lbAvail.Items.Count > 0 Then
                Me.lbAvail.SelectedIndex = 0
                Me.uiBtnAdd.Enabled = True
            Else
                Me.uiBtnAdd.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillAvailableList")
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the visible list the same way. It also refreshes the speed warning, because every
    ''' change to the visible set passes through here.
    ''' </summary>
    Private Sub FillVisibleList()

        Try
            Me.lbVisible.DataSource = Nothing
            If Not Me.mVisibleFields Is Nothing Then
                Me.lbVisible.DataSource = Me.mVisibleFields
                Me.lbVisible.DisplayMember = "Text"
            End If

            If Me.lbVisible.Items.Count > 0 Then
                Me.lbVisible.SelectedIndex = 0
                Me.uiBtnRemove.Enabled = True
            Else
                Me.uiBtnRemove.Enabled = False
            End If
            Me.DisplayWarning()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the same ArrayList the dialog edits, not a copy, so callers see its current order
    ''' and contents.
    ''' </summary>
    Public Function GetSelectedFields() As ArrayList
        'user will call this after showing the dialog
        Return Me.mVisibleFields
    End Function
    ''' <summary>
    ''' Hides every available column, then shows the visible ones with Position 0, 1, 2, and so on
    ''' in list order, so the list order becomes the grid order. Save is disabled afterwards because
    ''' the grid now matches the lists.
    ''' </summary>
    Private Sub SaveSelectedFields()
        'save which columns are visible
        Try

            If Not Me.mAvailableFields Is Nothing Then
                'first make all invisible
                For Each obj As ObjectNamed In Me.mAvailableFields
                    CType(obj.Value, Janus.Windows.grideX.GrideXColumn).Visible = False
                Next
            End If

            If Not Me.mVisibleFields Is Nothing Then
                'show visible fields
                Dim lcount As Integer = 0
                For Each obj As ObjectNamed In Me.mVisibleFields
                    CType(obj.Value, Janus.Windows.grideX.GrideXColumn).Visible = True
                    CType(obj.Value, Janus.Windows.grideX.GrideXColumn).Position = lcount
                    lcount = lcount + 1
                Next
            End If
            Dim lparent As String = String.Empty
            lparent = "ParentEntityName|ChildEntityName"

            Me.uiBtnSave.Enabled = False
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:SaveSelectedFields")
        End Try
    End Sub

    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            ' Move up is disabled at the top of the list and move down at the bottom. The move
            ' handlers depend on this to keep their inserted index in range.
            Me.uiBtnMoveUp.Enabled = (Me.lbVisible.SelectedIndex > 0)
            Me.uiBtnMoveDown.Enabled = (Me.lbVisible.SelectedIndex < Me.lbVisible.Items.Count - 1)

            If Not (Me.lbVisible.SelectedIndex = -1) Then
                Dim lColumn As ObjectNamed
                lColumn = CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
                Me.uiBtnEdit.Text = "Edit column : " & lColumn.Text
                Me.uiBtnEdit.Enabled = True
            Else
                Me.uiBtnEdit.Text = "Edit column : "
                Me.uiBtnEdit.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
    End Sub
    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, System.EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Moves the selected item from available to visible. The moved item is selected at the end of
    ''' the visible list. The available selection stays at the same index, clamped to the last item.
    ''' For example, taking index 4 out of 5 items leaves 4, so index 3 is selected.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            If Not Me.lbAvail.SelectedIndex = -1 Then
                Dim RemovingfromIndex As Integer = Me.lbAvail.SelectedIndex
                Dim lColumn As ObjectNamed
                lColumn = CType(Me.lbAvail.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
                Me.mAvailableFields.Remove(lColumn)
                Me.mVisibleFields.Add(lColumn)
                Me.FillVisibleList()
                Me.FillAvailableList()
                Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
                If RemovingfromIndex < Me.lbAvail.Items.Count Then
                    Me.lbAvail.SelectedIndex = RemovingfromIndex
                Else
                    Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
                End If
                Me.uiBtnSave.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the add handler. The removed item is appended to the available list, and the visible
    ''' selection stays at the same index or falls back to the last item.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            If Not Me.lbVisible.SelectedIndex = -1 Then
                Dim RemovingfromIndex As Integer = Me.lbVisible.SelectedIndex
                Dim lColumn As ObjectNamed
                lColumn = CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
                Me.mVisibleFields.Remove(lColumn)
                Me.FillVisibleList()
                Me.mAvailableFields.Add(lColumn)
                Me.FillAvailableList()
                Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
                If RemovingfromIndex < Me.lbVisible.Items.Count Then
                    Me.lbVisible.SelectedIndex = RemovingfromIndex
                Else
                    Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
                End If

                Me.uiBtnSave.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnRemove_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the item and reinserts it one place earlier. For example, an item at index 2 moves
    ''' to index 1 and stays selected.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim lSelectedIndex As Integer = Me.lbVisible.SelectedIndex
            Dim lColumn As ObjectNamed
            lColumn = CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
            Me.mVisibleFields.Remove(lColumn)
            Me.mVisibleFields.Insert(lSelectedIndex - 1, lColumn)
            Me.FillVisibleList()
            Me.lbVisible.SelectedIndex = lSelectedIndex - 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the item and reinserts it one place later, then keeps it selected.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim lSelectedIndex As Integer = Me.lbVisible.SelectedIndex
            Dim lColumn As ObjectNamed
            lColumn = CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
            Me.mVisibleFields.Remove(lColumn)
            Me.mVisibleFields.Insert(lSelectedIndex + 1, lColumn)
            Me.FillVisibleList()
            Me.lbVisible.SelectedIndex = lSelectedIndex + 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the lists to the grid and closes the dialog.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        Me.SaveSelectedFields()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes without writing the lists. Layout changes already written by the option handlers'
    ''' SaveSelectedFields calls stay in the grid.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves first so the column editor works on the current layout. The selected GridEXColumn is
    ''' passed to the editor, and the lists are rebuilt afterwards to pick up its changes.
    ''' </summary>
    Private Sub uiBtnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnEdit.Click
        Try
            Me.SaveSelectedFields()
            If Not Me.lbVisible.SelectedIndex = -1 Then
                Dim lColumn As ObjectNamed

                GridExFunctions.GridExColumnEdit(Me.HostApplication, Me.HostFramework, CType(Me.HostDatabasesType, Gallanex.Common.Classes.ACTData.ACTTableName), EntityName, CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed).Value)

                Me.PopulateListsSQL(False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Checking an entity also turns on table names so its columns are told apart. If that changes
    ''' the box, its own handler saves and rebuilds once before this one does the same.
    ''' </summary>
    Private Sub chkShowContact_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.chkShowContact.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    Private Sub chkShowCompany_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.chkShowCompany.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    Private Sub chkShowGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.chkShowGroup.Checked Then
            Me.chkShowTableNames.Checked = True
        End If

        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    Private Sub chkShowOpportunity_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.chkShowOpportunity.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub


    ''' <summary>
    ''' Enables the parent combo to match the checkbox and selects "(none)" when nothing is chosen
    ''' yet. Setting that index raises the combo's handler, which also saves and rebuilds.
    ''' </summary>
    Private Sub chkShowParent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.chkShowParent.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.UiCboDisplayParent.Enabled = Me.chkShowParent.Checked
        If Me.UiCboDisplayParent.Items.Count > 0 And Me.UiCboDisplayParent.SelectedIndex = -1 Then
            Me.UiCboDisplayParent.SelectedIndex = 0
        End If
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    ''' <summary>
    ''' Unlike the other entity checkboxes, this one also enables Save after rebuilding.
    ''' </summary>
    Private Sub chkShowChild_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.chkShowChild.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.UiCboDisplayChildren.Enabled = Me.chkShowChild.Checked
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
        Me.uiBtnSave.Enabled = True
    End Sub
    ''' <summary>
    ''' Saves the lists to the grid, rebuilds them from the grid's column state, then marks the
    ''' layout as changed.
    ''' </summary>
    Private Sub UiCboDisplayParent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCboDisplayParent.SelectedIndexChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
        Me.uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves, rebuilds and marks the layout as changed, in the same way as the parent combo.
    ''' </summary>
    Private Sub UiCboDisplayChildren_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCboDisplayChildren.SelectedIndexChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
        Me.uiBtnSave.Enabled = True
    End Sub
    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton1.Click
        ' Shows or hides the options panel each time it is clicked.
        Me.pnlOptions.Visible = Not Me.pnlOptions.Visible
    End Sub
    ''' <summary>
    ''' Toggling system fields changes which hidden columns are offered, so the lists are saved and
    ''' rebuilt.
    ''' </summary>
    Private Sub chkShowSystemFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    ''' <summary>
    ''' Toggling table names changes the captions, so the lists are saved and rebuilt.
    ''' </summary>
    Private Sub chkShowTableNames_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnColumnSets.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the same column editor as the edit button, but without saving the lists first.
    ''' </summary>
    Private Sub UiBtnColumnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnColumnNew.Click
        Try
            If Not Me.lbVisible.SelectedIndex = -1 Then
                Dim lColumn As ObjectNamed

                Gallanex.Common.GridEx.GridExFunctions.GridExColumnEdit(Me.HostApplication, Me.HostFramework, CType(Me.HostDatabasesType, Gallanex.Common.Classes.ACTData.ACTTableName), EntityName, CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed).Value)

                Me.PopulateListsSQL(False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Asks before refreshing, with No as the default button. On Yes it saves and rebuilds, passing
    ''' True so the captions are updated.
    ''' </summary>
    Private Sub uiBtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRefresh.Click
        If MessageBox.Show("Refresh updates the column 'captions' from the 'field names' in the database." & _
              vbCr & vbCr & "Do you want to refresh now?", "Impact", _
              MessageBoxButtons.YesNo, _
              MessageBoxIcon.Question, _
              MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Me.SaveSelectedFields()
            Me.PopulateListsSQL(True)
        End If
    End Sub

End Class
