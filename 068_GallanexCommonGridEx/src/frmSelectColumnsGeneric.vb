' Lets the user pick which columns of a Janus GridEX are shown and in what order, writing the
' result straight back onto the grid's own column objects. The constructor stores the host
' objects, sets the related-entity checkboxes from the host table type, fills the parent/child
' combos, then builds the lists. PopulateListsSQL asks the entity helper classes to add columns to
' the grid, decides per column whether it belongs in the field chooser, and splits the chooser
' columns into mVisibleFields and mAvailableFields. The buttons move entries between those lists.
' SaveSelectedFields copies the lists back as Visible and Position, and nearly every option change
' calls it before rebuilding so the user's picks survive.
Imports Act.Framework
Imports Act.Framework.Database
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.LogError
Imports Act.UI
Imports CustomSubEntity = Gallanex.Common.Classes.CustomSubEntity
Imports ParentEntity = Act.Framework.CustomEntities.ParentEntity
Imports MessageBox = System.Windows.Forms.MessageBox

Public Class frmSelectColumnsGeneric

    ''' <summary>
    ''' Columns the user can add: each entry is a Utilities.Objects.ObjectNamed holding the
    ''' GridEXColumn as Value and its display caption as Text.
    ''' </summary>
    Dim mAvailableFields As New ArrayList
    ''' <summary>
    ''' Columns to show; their order here becomes the grid column Position when SaveSelectedFields
    ''' runs.
    ''' </summary>
    Dim mVisibleFields As New ArrayList
    ''' <summary>
    ''' The caller's grid; SaveSelectedFields sets Visible and Position on its columns, so changes
    ''' reach the caller without any copy-back step.
    ''' </summary>
    Private _GridEx As Janus.Windows.GridEX.GridEX
    Private _Preferences As Preferences_Impact
    Private _oDSsubItems As DataSet
    Private _AvailViewsDataTable As ModuleOptions.AvailViewsDataTable
    Private _IncludeWebServices As Boolean = False
    Private _IncludeCustomFields As Boolean = False
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityName As String = String.Empty
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Held as Object and matched against ACTData.ACTTableName values in the constructor's Select
    ''' Case; cast to ACTTableName when a column is edited.
    ''' </summary>
    Private HostDatabasesType As Object
    Public AssemblyInfo As New AssemblyInfo


    Private Property Preferences() As Preferences_Impact
        Get
            Return _Preferences
        End Get
        Set(ByVal value As Preferences_Impact)
            _Preferences = value
        End Set
    End Property


    ''' <summary>
    ''' When using the CustomColumnsGrid, the GridEx is already configured through the Views button.
    ''' We just need to decide which columns are displayed in the selectors.
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal HostApplication As ActApplication, _
            ByVal HostFramework As ActFramework, _
            ByVal Gridex As Janus.Windows.GridEX.GridEX, _
            ByVal HostDatabasesType As Object, _
            ByVal EntityName As String, _
            ByVal EntityManager As Object, _
            ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable, _
            ByVal Preferences As Preferences_Impact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostDatabasesType = HostDatabasesType
        Me.GridEx = Gridex
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' The setter stores _EntityName, but the getter returns ManagedEntity.Name once
        ' EntityManager is set, so the name passed here is used only when no manager is given.
        Me.EntityName = EntityName
        ' The Object argument is converted to CustomSubEntityManager(Of CustomSubEntityGallanex) on
        ' assignment, and any other type throws here.
        Me.EntityManager = EntityManager
        Me.Preferences = Preferences
        ' Fallback preferences built from the user's Personal folder and the workgroup path; it
        ' must exist before the next line and PopulateEntities, both of which read from
        ' Preferences.
        If Me.Preferences Is Nothing Then Me.Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
        ' Loads the views table through Preferences when the caller passed none, so this line must
        ' follow the fallback above.
        If AvailViewsDataTable Is Nothing Then AvailViewsDataTable = Me.Preferences.LoadModulesDataSet(Me.HostFramework)
        Me.AvailViewsDataTable = AvailViewsDataTable

        ' Reads EntityName after EntityManager is set, so a custom entity shows its managed name
        ' in the title.
        Me.Text = Me.EntityName & " columns layout"


        ' An unsupported table type throws in the Case Else below, before any list is built, so
        ' construction fails rather than showing an empty form.
        Select Case Me.HostDatabasesType

            ' The checkbox for the host's own table is forced on and locked so its columns are
            ' always offered; other related-entity checkboxes keep their designer state.
            Case ACTData.ACTTableName.Contacts

                chkShowContact.Checked = True
                chkShowContact.Enabled = False

                Me.pnlSelectors.Visible = False

            ' The selector panel is shown but disabled, so parent and child combos are visible yet
            ' cannot be changed.
            Case ACTData.ACTTableName.Report2sCustom

                Me.pnlSelectors.Enabled = False
                chkShowContact.Checked = True
                chkShowContact.Enabled = False

                Me.pnlSelectors.Visible = True

            Case ACTData.ACTTableName.Companiess

                chkShowCompany.Checked = True
                chkShowCompany.Enabled = False

                Me.pnlSelectors.Visible = False

            Case ACTData.ACTTableName.Groups

                chkShowGroup.Checked = True
                chkShowGroup.Enabled = False

                Me.pnlSelectors.Visible = False

            Case ACTData.ACTTableName.Opportunities

                chkShowOpportunity.Checked = True
                chkShowOpportunity.Enabled = False

                Me.pnlSelectors.Visible = False

            ' Tasks and cases only reveal the selector panel; no checkbox state is changed.
            Case ACTData.ACTTableName.CustomTaskss

                Me.pnlSelectors.Visible = True

            Case ACTData.ACTTableName.CustomCasess

                Me.pnlSelectors.Visible = True

            Case ACTData.ACTTableName.CustomActivitys

                Me.pnlSelectors.Visible = False

            ' Each related-entity checkbox is enabled only when the matching bit is set in
            ' ParentEntity. For example, Contacts Or Companies enables contact and company and
            ' disables group and opportunity. EntityManager here is the Object parameter, so the
            ' call is late-bound.
            Case ACTData.ACTTableName.Customss

                Me.pnlSelectors.Visible = True

                'Are we using a Contacts/Companies Custom view? Make the appropriate selector available
                If (EntityManager.ManagedEntity.ParentEntity And ParentEntity.Contacts) = ParentEntity.Contacts Then
                    chkShowContact.Enabled = True
                Else
                    chkShowContact.Enabled = False
                End If
                If (EntityManager.ManagedEntity.ParentEntity And ParentEntity.Companies) = ParentEntity.Companies Then
                    chkShowCompany.Enabled = True
                Else
                    chkShowCompany.Enabled = False
                End If
                If (EntityManager.ManagedEntity.ParentEntity And ParentEntity.Groups) = ParentEntity.Groups Then
                    chkShowGroup.Enabled = True
                Else
                    chkShowGroup.Enabled = False
                End If
                If (EntityManager.ManagedEntity.ParentEntity And ParentEntity.Opportunities) = ParentEntity.Opportunities Then
                    chkShowOpportunity.Enabled = True
                Else
                    chkShowOpportunity.Enabled = False
                End If

            Case Else

                Throw New Exception("Customize Columns Error: DatabasesType is not supported. Type=" & Me.HostDatabasesType.ToString)
        End Select

        ' The two population steps have separate handlers, so a failure in one is logged and the
        ' other still runs and the form still opens.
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

        ' Handlers are attached only after every Checked value has been set above and in
        ' PopulateEntities, so those programmatic changes do not trigger save-and-rebuild during
        ' construction.
        AddHandler chkShowSystemFields.CheckedChanged, AddressOf chkShowSystemFields_CheckedChanged
        AddHandler chkShowTableNames.CheckedChanged, AddressOf chkShowTableNames_CheckedChanged
        AddHandler chkShowContact.CheckedChanged, AddressOf chkShowContact_CheckedChanged
        AddHandler chkShowCompany.CheckedChanged, AddressOf chkShowCompany_CheckedChanged
        AddHandler chkShowGroup.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
        AddHandler chkShowOpportunity.CheckedChanged, AddressOf chkShowOpportunity_CheckedChanged
        AddHandler chkShowParent.CheckedChanged, AddressOf chkShowParent_CheckedChanged
        AddHandler chkShowChild.CheckedChanged, AddressOf chkShowChild_CheckedChanged

    End Sub

    ''' <summary>
    ''' Populate parent and child dropdown lists
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateEntities()
        Try

            ' Both combos are cleared first, so a repeat call does not duplicate entries.
            Me.UiCboDisplayParent.Items.Clear()
            Me.UiCboDisplayChildren.Items.Clear()
            ' The switch must read exactly "TRUE"; otherwise the checkbox captions keep their
            ' designer text.
            If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                Me.chkShowContact.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
                Me.chkShowCompany.Text = Preferences.GetValue("ACT.Entity.Company.Text")
                Me.chkShowGroup.Text = Preferences.GetValue("ACT.Entity.Group.Text")
                Me.chkShowOpportunity.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
            End If

            ' "(none)" has an empty Value and always sits at index 0, which is the entry
            ' chkShowParent_CheckedChanged picks when nothing is selected.
            Me.UiCboDisplayParent.Items.Add(New Classes.Objects.ObjectNamed("", "(none)"))
            Me.UiCboDisplayChildren.Items.Add(New Classes.Objects.ObjectNamed("", "(none)"))

            ' Adds every view except the current entity (compared case-insensitively), so an
            ' entity cannot be offered as its own parent or child. With no EntityManager, the
            ' combos hold only "(none)".
            For liViewPtr As Integer = 0 To Me.AvailViewsDataTable.Rows.Count - 1

                Dim lo As ModuleOptions.AvailViewsRow = Me.AvailViewsDataTable.Rows(liViewPtr)
                If Not Me.EntityManager Is Nothing Then
                    If lo.ViewCustomTableName.ToUpper <> Me.EntityName.ToUpper Then
                        Me.UiCboDisplayParent.Items.Add(New Classes.Objects.ObjectNamed(lo.ViewCustomTableName, lo.ViewCustomTableDisplayName))
                        Me.UiCboDisplayChildren.Items.Add(New Classes.Objects.ObjectNamed(lo.ViewCustomTableName, lo.ViewCustomTableDisplayName))
                    End If
                End If
            Next

            ' ObjectNamed exposes Name and Value, which the combos display and bind to.
            Me.UiCboDisplayParent.DisplayMember = "Name"
            Me.UiCboDisplayParent.DataMember = "Value"
            Me.UiCboDisplayChildren.DisplayMember = "Name"
            Me.UiCboDisplayChildren.DataMember = "Value"

            ' The part of RootTable.Tag after the first "|" names the entity to preselect; for
            ' example, "X|TASKS" gives "TASKS". With no "|", IndexOf returns -1, so the whole Tag
            ' is compared.
            If Not Me.GridEx.RootTable.Tag Is Nothing Then
                Dim lListPtr As Integer = 0
                For Each objItem As Janus.Windows.EditControls.UIComboBoxItem In Me.UiCboDisplayParent.Items
                    Dim objNamed As Classes.Objects.ObjectNamed
                    objNamed = CType(objItem.Value, Classes.Objects.ObjectNamed)
                    If objNamed.Value = Me.GridEx.RootTable.Tag.ToString.Substring(Me.GridEx.RootTable.Tag.ToString.IndexOf("|") + 1) Then
                        ' An empty remainder is skipped so the "(none)" entry, whose Value is
                        ' empty, is never matched here.
                        If Not Me.GridEx.RootTable.Tag.ToString.Substring(Me.GridEx.RootTable.Tag.ToString.IndexOf("|") + 1) = String.Empty Then
                            ' Both combos were filled with the same items in the same order, so an
                            ' index counted in the parent list points at the same entry in the
                            ' children list. This raises
                            ' UiCboDisplayChildren_SelectedIndexChanged, which saves and rebuilds
                            ' even during construction.
                            Me.UiCboDisplayChildren.SelectedIndex = lListPtr
                            Me.UiCboDisplayChildren.Enabled = True
                            chkShowChild.Checked = True
                            Exit For
                        End If
                    End If
                    lListPtr += 1
                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
        End Try

    End Sub

    ''' <summary>
    ''' Populate the available and visible list boxes with available columns.
    ''' Note, this should be done as little as possible as it is slow.
    ''' </summary>    
    ''' <param name="lUpdateCaption"></param>
    ''' <remarks></remarks>

    Sub PopulateListsSQL(ByVal lUpdateCaption As Boolean)

        Try
            ' The warning is hidden while the lists are rebuilt; DisplayWarning sets it again from
            ' the new visible list.
            lblSpeedWarning.Visible = False
            ' Both lists are rebuilt from the grid's current column state, so anything not yet
            ' written by SaveSelectedFields is lost here.
            Me.mAvailableFields.Clear()
            mVisibleFields.Clear()

            'First add the parent or starting entity
            If Not Me.EntityManager Is Nothing Then
                'Add to list of available columns
                CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, Me.EntityManager, False, False, lUpdateCaption)
            End If

            'Add the Contacts
            If chkShowContact.Checked Then
                ' The contact columns are added with a different fourth argument depending on
                ' whether a custom entity manager is present.
                If Not EntityManager Is Nothing Then
                    Contacts.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, True, lUpdateCaption)
                Else
                    Contacts.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, False, lUpdateCaption)
                End If
            End If
            'Add the Companies
            If chkShowCompany.Checked Then
                Companies.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, lUpdateCaption)
            End If
            'Add the Group
            If chkShowGroup.Checked Then
                Groups.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, lUpdateCaption)
            End If

            'Add the Opporunities
            If chkShowOpportunity.Checked Then
                Opportunities.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, lUpdateCaption)
            End If

            'Add the selected parent
            Dim lChildEntity As String = "NO_PARENT_ENTITY_SELECTED_XYZ"
            ' lChildEntity starts as a sentinel that no DataMember prefix is expected to match, so
            ' the parent branch in the loop below applies only when a parent is chosen.
            If chkShowParent.Checked Then
                If Me.UiCboDisplayParent.SelectedIndex <> -1 Then

                    lChildEntity = CType(Me.UiCboDisplayParent.SelectedItem.Value, Classes.Objects.ObjectNamed).Value()
                    Dim objCustomDescriptor As CustomEntityDescriptor = Nothing
                    objCustomDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, lChildEntity)
                    Dim objEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, lChildEntity)
                    ' If no manager is found for the chosen name, no parent columns are added, but
                    ' lChildEntity still holds the name for the prefix match below.
                    If Not objEntityManager Is Nothing Then
                        'subscribe to selected child entity
                        CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, objEntityManager, False, False, lUpdateCaption)
                    End If
                End If
            End If


            'Now remove all the invisible columns and set caption
            'and choose if to include the system fields
            For Each objColumn As GridEXColumn In Me.GridEx.RootTable.Columns
                ' DataMember has the form "<ENTITY> <field>", and the text before the first space
                ' identifies the source table. A column from any other table starts with
                ' ShowInFieldChooser equal to Visible, so a hidden foreign column is offered only
                ' if a branch below opts it in.
                If Not objColumn.DataMember.ToString.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                    objColumn.ShowInFieldChooser = objColumn.Visible
                End If
                'Set up any columns without table name
                If Not objColumn.DataMember.IndexOf(" ") = -1 Then
                    If objColumn.DataMember.Substring(0, objColumn.DataMember.IndexOf(" ")).ToUpper & objColumn.DataMember.Substring(objColumn.DataMember.IndexOf(" ")).ToUpper = objColumn.DataMember.ToUpper Then
                        objColumn.DataMember = objColumn.DataMember.Substring(0, objColumn.DataMember.IndexOf(" ")).ToUpper & objColumn.DataMember.Substring(objColumn.DataMember.IndexOf(" "))
                    End If
                End If
                'set 'additional' columns
                If objColumn.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToString.ToUpper) Then
                    If chkShowContact.Checked Then
                        objColumn.ShowInFieldChooser = True
                    Else
                        objColumn.ShowInFieldChooser = objColumn.Visible
                    End If
                ElseIf objColumn.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToString.ToUpper) Then
                    If chkShowCompany.Checked Then
                        objColumn.ShowInFieldChooser = True
                    Else
                        objColumn.ShowInFieldChooser = objColumn.Visible
                    End If
                ElseIf objColumn.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToString.ToUpper) Then
                    If chkShowGroup.Checked Then
                        objColumn.ShowInFieldChooser = True
                    Else
                        objColumn.ShowInFieldChooser = objColumn.Visible
                    End If
                ElseIf objColumn.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ".ToString.ToUpper) Then
                    If chkShowOpportunity.Checked Then
                        objColumn.ShowInFieldChooser = True
                    Else
                        objColumn.ShowInFieldChooser = objColumn.Visible
                    End If
                    'set root columns (the starting entity or custom entity)
                ElseIf objColumn.DataMember.ToString.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then

                    ' Main-entity columns skipped the reset at the top of the loop. With system
                    ' fields off, only tagged columns are switched on, and untagged ones keep
                    ' whatever ShowInFieldChooser value they already had.
                    If chkShowSystemFields.Checked Then
                        objColumn.ShowInFieldChooser = True
                    Else
                        If Not objColumn.Tag Is Nothing Then
                            objColumn.ShowInFieldChooser = True
                        End If
                    End If
                    'set parent columns
                ElseIf objColumn.DataMember.ToString.ToUpper.StartsWith(lChildEntity.ToString.ToUpper & " ") Then
                    ' Parent columns follow the same rule as the related entities, keyed on the
                    ' prefix of the chosen parent view.
                    If chkShowParent.Checked Then
                        objColumn.ShowInFieldChooser = True
                    Else
                        objColumn.ShowInFieldChooser = objColumn.Visible
                    End If
                Else
                    ' Columns from any other table are offered only while they are visible.
                    objColumn.ShowInFieldChooser = objColumn.Visible
                End If

            Next


            Dim ColumnPtr As Integer
            ' Now show all the columns in the field chooser
            'Then sort them into AvailableFields and VisibleFields
            For ColumnPtr = 0 To Me.GridEx.RootTable.Columns.Count - 1
                Dim objColumn As GridEXColumn = Me.GridEx.RootTable.Columns.GetColumnInPosition(ColumnPtr)

                ' Columns outside the chooser go into neither list and are therefore never touched
                ' by SaveSelectedFields.
                If objColumn.ShowInFieldChooser Then
                    If objColumn.Visible Then
                        Dim Caption As String = objColumn.Caption
                        ' With table names on, the caption is prefixed by the Tag's Name (for a
                        ' FieldDescriptor) or its TableName, and a leading TBL_ or CUST_ is
                        ' stripped. For example, TableName "TBL_CONTACT" and caption "Phone" give
                        ' "CONTACT Phone". A missing Tag or member raises, and the caption falls
                        ' back to the raw DataMember.
                        If Me.chkShowTableNames.Checked Then
                            Try
                                If TypeOf objColumn.Tag Is FieldDescriptor Then

                                    Caption = objColumn.Tag.Name.ToString.ToUpper & " " & Caption
                                Else

                                    Caption = objColumn.Tag.TableName.ToString.ToUpper & " " & Caption
                                End If
                                If Caption.StartsWith("TBL_") Then Caption = Caption.Substring(4)
                                If Caption.StartsWith("CUST_") Then Caption = Caption.Substring(5)
                            Catch ex As Exception
                                Caption = objColumn.DataMember
                            End Try
                        End If
                        mVisibleFields.Add(New Utilities.Objects.ObjectNamed(objColumn, Caption))
                    Else
                        ' With system fields off, hidden bookkeeping columns are filtered out by a
                        ' case-insensitive substring match on DataMember.
                        If Not chkShowSystemFields.Checked Then

                            Dim blnAddUserField As Boolean = True
                            If objColumn.DataMember.ToUpper.Contains(" ColorInList".ToUpper) Then blnAddUserField = False
                            If objColumn.DataMember.ToUpper.Contains(" PositionInList".ToUpper) Then blnAddUserField = False
                            If objColumn.DataMember.ToUpper.Contains(" PRIVATE".ToUpper) Then blnAddUserField = False
                            If objColumn.DataMember.ToUpper.Contains(" ParentEntityID".ToUpper) Then blnAddUserField = False
                            If objColumn.DataMember.ToUpper.Contains(" ParentEntityName".ToUpper) Then blnAddUserField = False
                            If objColumn.DataMember.ToUpper.Contains(" ChildEntityName".ToUpper) Then blnAddUserField = False
                            If objColumn.DataMember.ToUpper.Contains(" ChildEntityID".ToUpper) Then blnAddUserField = False
                            ' Also drops the entity's own ID column; for example, EntityName
                            ' "Tasks" excludes any DataMember containing "TASKS TASKSID".
                            If objColumn.DataMember.ToUpper.Contains(Me.EntityName.ToUpper & " " & Me.EntityName.ToUpper & "ID".ToUpper) Then blnAddUserField = False
                            If blnAddUserField Then

                                Dim Caption As String = objColumn.Caption
                                If Me.chkShowTableNames.Checked Then
                                    Try
                                        If TypeOf objColumn.Tag Is FieldDescriptor Then

                                            Caption = objColumn.Tag.Name.ToString.ToUpper & " " & Caption
                                        Else

                                            Caption = objColumn.Tag.TableName.ToString.ToUpper & " " & Caption
                                        End If
                                        If Caption.StartsWith("TBL_") Then Caption = Caption.Substring(4)
                                        If Caption.StartsWith("CUST_") Then Caption = Caption.Substring(5)

                                    Catch ex As Exception
                                        Caption = objColumn.DataMember
                                    End Try
                                End If
                                mAvailableFields.Add(New Utilities.Objects.ObjectNamed(objColumn, Caption))
                            End If
                        Else
                            ' With system fields on, every hidden chooser column is offered,
                            ' including the bookkeeping ones filtered above.
                            Dim Caption As String = objColumn.Caption
                            If Me.chkShowTableNames.Checked Then
                                Try
                                    If TypeOf objColumn.Tag Is FieldDescriptor Then

                                        Caption = objColumn.Tag.Name.ToString.ToUpper & " " & Caption
                                    Else

                                        Caption = objColumn.Tag.TableName.ToString.ToUpper & " " & Caption
                                    End If
                                    If Caption.StartsWith("TBL_") Then Caption = Caption.Substring(4)
                                    If Caption.StartsWith("CUST_") Then Caption = Caption.Substring(5)

                                Catch ex As Exception
                                    Caption = objColumn.DataMember
                                End Try
                            End If
                            mAvailableFields.Add(New Utilities.Objects.ObjectNamed(objColumn, Caption))


                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' A failure part-way through is logged, and the list boxes below are still refilled
            ' with whatever was gathered before it.
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try
        'and update the two lists
        FillAvailableList()
        FillVisibleList()
        DisplayWarning()
    End Sub

    ''' <summary>
    ''' Counts the distinct DataMember prefixes (tables) among the visible columns and shows the
    ''' speed warning above two. For example, "TASKS Subject", "CONTACT Phone" and "COMPANY Name"
    ''' make three. A DataMember without a space makes Substring throw, which is logged and leaves
    ''' the label as it was.
    ''' </summary>
    Private Sub DisplayWarning()
        Try
            Dim lEntities As ArrayList = New ArrayList
            For Each objObjectNamed As Utilities.Objects.ObjectNamed In Me.mVisibleFields
                Dim lColumnEntity As String = objObjectNamed.Value.DataMember.Substring(0, objObjectNamed.Value.DataMember.ToUpper.IndexOf(" "))
                If Not lEntities.Contains(lColumnEntity) Then lEntities.Add(lColumnEntity)
            Next

            If lEntities.Count > 2 Then
                Me.lblSpeedWarning.Visible = True
            Else
                Me.lblSpeedWarning.Visible = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:DisplayWarning")

        End Try
    End Sub
    ''' <summary>
    ''' Fills the available list box from mAvailableFields and enables Add only when it has items.
    ''' </summary>
    Private Sub FillAvailableList()

        Try
            ' Clearing DataSource first makes the list box rebind to the changed ArrayList, which
            ' has no change notification of its own.
            Me.lbAvail.DataSource = Nothing
            Me.lbAvail.Sorted = True
            Me.lbAvail.DataSource = Me.mAvailableFields
            Me.lbAvail.DisplayMember = "Text"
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
    ''' Fills the visible list box in list order, enables Remove only when it has items, and
    ''' refreshes the warning.
    ''' </summary>
    Private Sub FillVisibleList()

        Try
            Me.lbVisible.DataSource = Nothing
            If Not mVisibleFields Is Nothing Then
                Me.lbVisible.DataSource = mVisibleFields
                Me.lbVisible.DisplayMember = "Text"
            End If
            If Me.lbVisible.Items.Count > 0 Then
                Me.lbVisible.SelectedIndex = 0
                Me.uiBtnRemove.Enabled = True
            Else
                Me.uiBtnRemove.Enabled = False
            End If
            DisplayWarning()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form's own list rather than a copy, so caller changes to it affect the form.
    ''' </summary>
    Function GetSelectedFields() As ArrayList
        Return Me.mVisibleFields
    End Function

    ''' <summary>
    ''' Writes the lists onto the grid in two passes: every available column is hidden, then each
    ''' visible column is shown and given Position 0, 1, 2 and so on in list order. Columns in
    ''' neither list are left alone. Because option changes call this right away, Cancel does not
    ''' undo what those calls already wrote.
    ''' </summary>
    Private Sub SaveSelectedFields()

        Dim ColumnPtr As Integer

        Dim objObjectNamed As Utilities.Objects.ObjectNamed

        Try

            'First remove the visible flag from all possible columns in the available columns list
            If Not Me.mAvailableFields Is Nothing Then
                For Each objObjectNamed In Me.mAvailableFields
                    CType(objObjectNamed.Value, GridEXColumn).Visible = False
                Next
            End If

            'Second, add the visible flag to all visible copied columns
            If Not Me.mVisibleFields Is Nothing Then
                ColumnPtr = 0
                For Each objObjectNamed In Me.mVisibleFields
                    CType(objObjectNamed.Value, GridEXColumn).Visible = True
                    CType(objObjectNamed.Value, GridEXColumn).Position = ColumnPtr
                    ColumnPtr = ColumnPtr + 1
                Next

            End If

            uiBtnSave.Enabled = False


        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:SaveSelectedFields")
        End Try

    End Sub

    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            ' Move Up needs a selection above the top row; Move Down needs one above the last row.
            Me.uiBtnMoveUp.Enabled = (Me.lbVisible.SelectedIndex > 0)
            Me.uiBtnMoveDown.Enabled = (Me.lbVisible.SelectedIndex < Me.lbVisible.Items.Count - 1)
            If Not Me.lbVisible.SelectedIndex = -1 Then
                Dim ObjectNamed As Utilities.Objects.ObjectNamed
                ObjectNamed = Me.lbVisible.SelectedItem
                ' The Edit button caption names the selected column so the user sees which one
                ' will open.
                Me.uiBtnEdit.Text = "Edit column : " & ObjectNamed.Text
                Me.uiBtnEdit.Enabled = True
            Else
                Me.uiBtnEdit.Text = "Edit column : "
                Me.uiBtnEdit.Enabled = False
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Double-click reuses the Add handler, passing Nothing as sender.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        Me.uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        Me.uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Moves the selected available entry to the end of mVisibleFields, refills both boxes, and
    ''' selects the new last visible row. The available selection keeps its old index or falls back
    ''' to the last row; for example, with 5 items and index 4 selected, 4 remain, so index 3 is
    ''' selected.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try

            If Not Me.lbAvail.SelectedIndex = -1 Then
                Dim ObjectNamed As Utilities.Objects.ObjectNamed
                Dim PreviousIndex As Integer = Me.lbAvail.SelectedIndex

                ObjectNamed = Me.lbAvail.SelectedItem
                Me.mAvailableFields.Remove(ObjectNamed)
                Me.mVisibleFields.Add(ObjectNamed)
                Me.FillVisibleList()
                Me.FillAvailableList()
                Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1

                If PreviousIndex < Me.lbAvail.Items.Count Then
                    Me.lbAvail.SelectedIndex = PreviousIndex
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
    ''' Moves the selected visible entry back to mAvailableFields, then keeps the visible selection
    ''' at the same index or on the last remaining row.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try

            If Not Me.lbVisible.SelectedIndex = -1 Then
                Dim ObjectNamed As Utilities.Objects.ObjectNamed

                Dim PreviousIndex As Integer = Me.lbVisible.SelectedIndex
                ObjectNamed = Me.lbVisible.SelectedItem
                Me.mVisibleFields.Remove(ObjectNamed)
                Me.FillVisibleList()
                Me.mAvailableFields.Add(ObjectNamed)
                Me.FillAvailableList()
                Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1

                If PreviousIndex < Me.lbVisible.Items.Count Then
                    Me.lbVisible.SelectedIndex = PreviousIndex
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
    ''' Removes the entry and reinserts it one slot earlier; for example, index 3 goes to index 2.
    ''' The button is enabled only when the index is above 0; otherwise Insert(-1) would throw and
    ''' be logged.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim PreviousIndex As Integer = Me.lbVisible.SelectedIndex
            Dim ObjectNamed As Utilities.Objects.ObjectNamed
            ObjectNamed = Me.lbVisible.SelectedItem
            Me.mVisibleFields.Remove(ObjectNamed)
            Me.mVisibleFields.Insert(PreviousIndex - 1, ObjectNamed)
            Me.FillVisibleList()
            Me.lbVisible.SelectedIndex = PreviousIndex - 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try
    End Sub

    ''' <summary>
    ''' After Remove the list is one shorter, so Insert(PreviousIndex + 1) is at most Count and
    ''' appends at the end. For example, with 3 items and index 1 selected, the entry is reinserted
    ''' at index 2.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim PreviousIndex As Integer = Me.lbVisible.SelectedIndex
            Dim ObjectNamed As Utilities.Objects.ObjectNamed

            ObjectNamed = Me.lbVisible.SelectedItem
            Me.mVisibleFields.Remove(ObjectNamed)
            Me.mVisibleFields.Insert(PreviousIndex + 1, ObjectNamed)
            Me.FillVisibleList()
            Me.lbVisible.SelectedIndex = PreviousIndex + 1

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the lists to the grid, then closes.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        Me.SaveSelectedFields()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Closes without a final save; anything already written by earlier saves stays on the grid.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves first so the grid matches the lists before the editor opens, then rebuilds from the
    ''' grid so caption or other edits appear.
    ''' </summary>
    Private Sub uiBtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEdit.Click
        Try
            Me.SaveSelectedFields()

            If Not Me.lbVisible.SelectedIndex = -1 Then
                Dim GridEXColumn As GridEXColumn
                GridEXColumn = CType(CType(Me.lbVisible.SelectedItem, Utilities.Objects.ObjectNamed).Value, GridEXColumn)
                GridExFunctions.GridExColumnEdit(Me.HostApplication, Me.HostFramework, CType(Me.HostDatabasesType, ACTData.ACTTableName), Me.EntityName, GridEXColumn)
                Me.PopulateListsSQL(False)
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Turning on related columns also turns on table-name captions; if that box was off, its own
    ''' handler saves and rebuilds first, and then this handler does both again. The save comes
    ''' before the rebuild because PopulateListsSQL rebuilds from the grid.
    ''' </summary>
    Private Sub chkShowContact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chkShowContact.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)

    End Sub

    ''' <summary>
    ''' Same save-then-rebuild sequence as the contact checkbox, applied to company columns.
    ''' </summary>
    Private Sub chkShowCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chkShowCompany.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)

    End Sub

    ''' <summary>
    ''' Same save-then-rebuild sequence, applied to group columns.
    ''' </summary>
    Private Sub chkShowGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chkShowGroup.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)

    End Sub

    ''' <summary>
    ''' Same save-then-rebuild sequence, applied to opportunity columns.
    ''' </summary>
    Private Sub chkShowOpportunity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chkShowOpportunity.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)

    End Sub


    ''' <summary>
    ''' The parent combo is enabled only while the box is checked. When unchecked, the combo keeps
    ''' its selection, but PopulateListsSQL ignores it because it checks chkShowParent first.
    ''' </summary>
    Private Sub chkShowParent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chkShowParent.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.UiCboDisplayParent.Enabled = chkShowParent.Checked
        If Me.UiCboDisplayParent.Items.Count > 0 And Me.UiCboDisplayParent.SelectedIndex = -1 Then Me.UiCboDisplayParent.SelectedIndex = 0
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)

    End Sub

    ''' <summary>
    ''' Enables the children combo to match the box, rebuilds, and marks the form as having changes
    ''' to save.
    ''' </summary>
    Private Sub chkShowChild_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chkShowChild.Checked Then
            Me.chkShowTableNames.Checked = True
        End If
        Me.UiCboDisplayChildren.Enabled = chkShowChild.Checked
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
        Me.uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' This is wired through Handles, so it also runs during construction, e.g. when
    ''' PopulateEntities selects a child entry, and when chkShowParent picks index 0. It saves the
    ''' lists to the grid, then rebuilds them.
    ''' </summary>
    Private Sub UiCboDisplayParent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCboDisplayParent.SelectedIndexChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
        Me.uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the current lists to the grid, rebuilds them, and marks the form as having changes to
    ''' save.
    ''' </summary>
    Private Sub UiCboDisplayChildren_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCboDisplayChildren.SelectedIndexChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL(False)
        Me.uiBtnSave.Enabled = True
    End Sub


    ''' <summary>
    ''' Shows or hides the options panel; no lists are rebuilt.
    ''' </summary>
    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton1.Click
        Me.pnlOptions.Visible = Not Me.pnlOptions.Visible
    End Sub


    ''' <summary>
    ''' A rebuild is needed because this flag decides which hidden and main-entity columns enter the
    ''' lists.
    ''' </summary>
    Private Sub chkShowSystemFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.SaveSelectedFields()
        PopulateListsSQL(False)

    End Sub

    ''' <summary>
    ''' This affects captions only, but captions are computed while the lists are built, so a full
    ''' rebuild is needed.
    ''' </summary>
    Private Sub chkShowTableNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.SaveSelectedFields()
        PopulateListsSQL(False)
    End Sub

    ''' <summary>
    ''' Closes without saving the lists.
    ''' </summary>
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnColumnSets.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the column editor like Edit, but without first writing the lists to the grid, so list
    ''' changes not yet saved are replaced when PopulateListsSQL rebuilds from the grid.
    ''' </summary>
    Private Sub UiBtnColumnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnColumnNew.Click
        Try
            If Not Me.lbVisible.SelectedIndex = -1 Then
                Dim GridEXColumn As GridEXColumn
                GridEXColumn = CType(CType(Me.lbVisible.SelectedItem, Utilities.Objects.ObjectNamed).Value, GridEXColumn)
                GridExFunctions.GridExColumnEdit(Me.HostApplication, Me.HostFramework, CType(Me.HostDatabasesType, ACTData.ACTTableName), Me.EntityName, GridEXColumn)
                Me.PopulateListsSQL(False)
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try
    End Sub
    Private Sub uiBtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRefresh.Click
        ' The default button is No. On Yes, the lists are saved and then rebuilt with
        ' lUpdateCaption True, which is passed to every AddColumnsFromFieldDescriptors call.
        If MessageBox.Show("Refresh updates the column 'captions' from the 'field names' in the database." & vbCr & vbCr & "Do you want to refresh now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            SaveSelectedFields()
            Me.PopulateListsSQL(True)
        End If
    End Sub

#Region "Custom Objects"


    Private _SQLMode As Boolean = False

    Private Property AvailViewsDataTable() As ModuleOptions.AvailViewsDataTable
        Get
            Return Me._AvailViewsDataTable
        End Get
        Set(ByVal Value As ModuleOptions.AvailViewsDataTable)
            Me._AvailViewsDataTable = Value
        End Set
    End Property

    Private Property GridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return Me._GridEx
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            Me._GridEx = Value
        End Set
    End Property


    Private Property IncludeCustomFields() As Boolean
        Get
            Return Me._IncludeCustomFields
        End Get
        Set(ByVal Value As Boolean)
            Me._IncludeCustomFields = Value
        End Set
    End Property

    Private Property IncludeWebServices() As Boolean
        Get
            Return Me._IncludeWebServices
        End Get
        Set(ByVal Value As Boolean)
            Me._IncludeWebServices = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the managed entity's display name when a manager exists; otherwise returns the stored
    ''' name.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If Not Me.EntityManager Is Nothing Then
                Return Me.EntityManager.ManagedEntity.DisplayName
            Else
                Return Me._EntityName
            End If

        End Get
    End Property

    ''' <summary>
    ''' Used throughout as the DataMember prefix of the main entity's columns, compared
    ''' case-insensitively and followed by a space.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If Not Me.EntityManager Is Nothing Then
                Return Me.EntityManager.ManagedEntity.Name
            Else
                Return Me._EntityName
            End If
        End Get
        Set(ByVal Value As String)
            Me._EntityName = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing means a plain table: no custom columns are added and the parent/child combos hold
    ''' only "(none)".
    ''' </summary>
    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = Value
        End Set
    End Property

#End Region

End Class
