' Lets the user set up a duplication pattern for records of one custom entity and keeps that
' pattern in a preferences store. The pattern covers how contacts, companies, groups and
' opportunities are handled, which of the entity's fields are flagged, and which custom sub-entity
' tables are included. The constructor stores the host objects and the preference view, then fills
' the four combo boxes, the field grid and the table list from saved preference values. A caller
' reads the choices back through getFields and getChildTables. Save and OK both write every choice
' back under the same keys, so the next opening starts from the last saved pattern.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Public Class frmDuplicate

#Region " Used during initialization "
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private EntityManager As CustomEntityManager(Of CustomSubEntityGallanex)

    Private PreferencesDuplicate As Preferences_View
    ''' <summary>
    ''' Holds the schema dataset built in PopulateFields, with an added Boolean "Duplicate" column;
    ''' the grid is bound to it, so ticks made in the grid land directly in these rows.
    ''' </summary>
    Private _dsStructure As DataSet

    Private Property dsStructure() As DataSet
        Get
            Return _dsStructure
        End Get
        Set(ByVal value As DataSet)
            _dsStructure = value
        End Set
    End Property
#End Region

#Region " Used during operation "
    ''' <summary>
    ''' Returns the live dataset that the grid edits, so the caller sees the "Duplicate" value of
    ''' each row in its first table as it stands when read.
    ''' </summary>
    Friend ReadOnly Property getFields() As DataSet
        'The fields that should NOT be duplicated have been
        'removed from dsStructure.
        Get
            Return dsStructure
        End Get
    End Property

    ''' <summary>
    ''' Returns the list box's live CheckedItems collection; its items are the sub-entity
    ''' descriptors added in PopulateChildTables.
    ''' </summary>
    Friend ReadOnly Property getChildTables() As CheckedListBox.CheckedItemCollection
        Get
            Return chklstCustomTable.CheckedItems
        End Get
    End Property
#End Region

#Region " Sub New "
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal PreferencesDuplicate As Preferences_View)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

        'Store references
        Me.HostApplication = HostApplication
        ' These references must be stored before the Populate calls below, because those calls
        ' read HostFramework, EntityManager and PreferencesDuplicate.
        Me.HostFramework = HostFramework
        Me.EntityManager = EntityManager

        Me.PreferencesDuplicate = PreferencesDuplicate

        GridExFunctions.GridExSetDefaultStyle(GridEX1)
        ' Each Populate method catches and logs its own errors, so a failure in one still lets the
        ' others run and the form opens.
        PopulateCheckBoxes()
        PopulateFields()
        PopulateChildTables()

    End Sub
#End Region

#Region " Populate "
    Private Sub PopulateCheckBoxes()

        Try

            'The state of the buttons is stored in the user preferences
            Dim value As String

            'Turn off events
            RemoveHandler cboContacts.SelectedIndexChanged, AddressOf Me.cboContacts_SelectedIndexChanged
            ' The handlers are attached only through AddHandler. Detaching them here stops each
            ' SelectedIndex assignment below from calling SetOKState, which is instead called once
            ' after all four combos are set.
            RemoveHandler cboGroup.SelectedIndexChanged, AddressOf Me.cboGroup_SelectedIndexChanged
            RemoveHandler cboCompanies.SelectedIndexChanged, AddressOf Me.cboCompanies_SelectedIndexChanged
            RemoveHandler cboOpportunities.SelectedIndexChanged, AddressOf Me.cboOpportunities_SelectedIndexChanged

            'Contacts
            value = PreferencesDuplicate.GetValue("Duplicate Contacts")
            ' The same mapping is used for all four combos: SELECTABLE is index 2 and NONE is
            ' index 1. Anything else, including a missing value, becomes index 0, which
            ' SavePreferences writes back as ALL.
            Select Case value
                Case "SELECTABLE"
                    cboContacts.SelectedIndex = 2
                Case "NONE"
                    cboContacts.SelectedIndex = 1
                Case Else
                    cboContacts.SelectedIndex = 0
            End Select

            'Companies
            value = PreferencesDuplicate.GetValue("Duplicate Companies")
            Select Case value
                Case "SELECTABLE"
                    cboCompanies.SelectedIndex = 2
                Case "NONE"
                    cboCompanies.SelectedIndex = 1
                Case Else
                    cboCompanies.SelectedIndex = 0
            End Select

            'Groups
            value = PreferencesDuplicate.GetValue("Duplicate Groups")
            Select Case value
                Case "SELECTABLE"
                    cboGroup.SelectedIndex = 2
                Case "NONE"
                    cboGroup.SelectedIndex = 1
                Case Else
                    cboGroup.SelectedIndex = 0
            End Select

            'Opportunities
            value = PreferencesDuplicate.GetValue("Duplicate Opportunities")
            Select Case value
                Case "SELECTABLE"
                    cboOpportunities.SelectedIndex = 2
                Case "NONE"
                    cboOpportunities.SelectedIndex = 1
                Case Else
                    cboOpportunities.SelectedIndex = 0
            End Select

            SetOKState()

            'Turn on events
            AddHandler cboContacts.SelectedIndexChanged, AddressOf Me.cboContacts_SelectedIndexChanged
            AddHandler cboGroup.SelectedIndexChanged, AddressOf Me.cboGroup_SelectedIndexChanged
            AddHandler cboCompanies.SelectedIndexChanged, AddressOf Me.cboCompanies_SelectedIndexChanged
            AddHandler cboOpportunities.SelectedIndexChanged, AddressOf Me.cboOpportunities_SelectedIndexChanged

        Catch ex As Exception
            LogError.Write(ex, "PopulateCheckBoxes")
        End Try

    End Sub

    Private Sub PopulateChildTables()

        Try

            'Get the list of custom tables
            chklstCustomTable.Items.AddRange(HostFramework.CustomEntities.GetCustomSubEntities())
            chklstCustomTable.DisplayMember = "DisplayName"
            ' Sorting reorders the items after AddRange. The loop below uses the same index i both
            ' to read the Name and to set the check, so both refer to the sorted order.
            chklstCustomTable.Sorted = True

            'Check all the ones found in preferences
            For i As Integer = 0 To chklstCustomTable.Items.Count - 1
                ' Only an exact "TRUE" under "Duplicate Table <Name>" checks a table. A missing
                ' key leaves it unchecked.
                If PreferencesDuplicate.GetValue("Duplicate Table " + chklstCustomTable.Items(i).Name) = "TRUE" Then
                    chklstCustomTable.SetItemChecked(i, True)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateChildTables")
        End Try

    End Sub

    Private Sub PopulateFields()

        Try

            'Get data structure
            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, HostFramework.CustomEntities.GetEntityDescriptor(EntityManager.ManagedEntity.Name))

            'Add the checkbox
            dsStructure.Tables(0).Columns.Add(New DataColumn("Duplicate", Type.GetType("System.Boolean")))

            'Check the ones which are current checked in the Preferences
            If PreferencesDuplicate.GetValue("Duplicate Status") <> "TRUE" Then

                'Status has not been set in preferences
                For Each dr As DataRow In dsStructure.Tables(0).Rows
                    ' The "Duplicate Status" flag marks the first opening. On that opening every
                    ' field is flagged and saved as TRUE, and then the flag is set, so later
                    ' openings read the per-field keys instead.
                    dr("Duplicate") = True
                    PreferencesDuplicate.SetValue("Duplicate Field " + dr("Alias").ToString, "TRUE")
                Next
                PreferencesDuplicate.SetValue("Duplicate Status", "TRUE")

            Else

                'Status has been set in preferences
                For Each dr As DataRow In dsStructure.Tables(0).Rows
                    ' A field with no stored "TRUE", such as one whose alias has no key yet, comes
                    ' up unchecked once the status flag is set.
                    If PreferencesDuplicate.GetValue("Duplicate Field " + dr("Alias")) = "TRUE" Then
                        dr("Duplicate") = True
                    Else
                        dr("Duplicate") = False
                    End If
                Next

            End If

            'Bind the structure
            If dsStructure IsNot Nothing Then
                ' The grid is bound to the table named "Schema", while the loops above and
                ' elsewhere use Tables(0).
                GridEX1.SetDataBinding(dsStructure.Tables("Schema"), "")
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateFields")
        End Try

    End Sub

    Private Sub MyBase_Load() Handles Me.Load
        ' Moves the grid's current row to the first row once the form has loaded.
        GridEX1.Row = 0
    End Sub

#End Region

#Region " Select All/None "
    Private Sub uiBtnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectAll.Click
        ' Sets the flag in every row and redraws the grid so the bound checkboxes show the change.
        For Each dr As DataRow In dsStructure.Tables(0).Rows
            dr("Duplicate") = True
            GridEX1.Refresh()
        Next
    End Sub

    Private Sub uiBtnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectNone.Click
        For Each dr As DataRow In dsStructure.Tables(0).Rows
            dr("Duplicate") = False
            GridEX1.Refetch()
        Next
    End Sub
#End Region

#Region " OK button "
    Private Sub cboContacts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetOKState()
    End Sub
    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetOKState()
    End Sub
    Private Sub cboCompanies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetOKState()
    End Sub
    Private Sub cboOpportunities_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetOKState()
    End Sub
    Private Sub SetOKState()
        'If they set all checkboxes to "No xxxxx" then that means they don't want to duplicate any record.
        'So we'll prevent the "OK" button from being clicked
        Try
            ' And evaluates all four tests. OK is disabled only when every combo is at index 1
            ' (NONE). For example, Contacts at ALL with the other three at NONE keeps OK enabled.
            If cboContacts.SelectedIndex = 1 And cboGroup.SelectedIndex = 1 And _
            cboCompanies.SelectedIndex = 1 And cboOpportunities.SelectedIndex = 1 Then
                uiBtnOK.Enabled = False
            Else
                uiBtnOK.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetOKState")
        End Try
    End Sub
#End Region

#Region " Save "
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        SavePreferences(True)
    End Sub

    ''' <summary>
    ''' Writes the combo choices, every field flag and every table flag. DisplayMessagebox is True
    ''' only from the Save button, so OK saves without a message.
    ''' </summary>
    Private Sub SavePreferences(ByVal DisplayMessagebox As Boolean)
        Try

            'Save check boxes
            Select Case cboContacts.SelectedIndex
                ' This is the reverse of the mapping in PopulateCheckBoxes: index 2 is SELECTABLE,
                ' 1 is NONE, and 0 or any other index, including -1 when nothing is selected, is
                ' saved as ALL.
                Case 2
                    PreferencesDuplicate.SetValue("Duplicate Contacts", "SELECTABLE")
                Case 1
                    PreferencesDuplicate.SetValue("Duplicate Contacts", "NONE")
                Case Else
                    PreferencesDuplicate.SetValue("Duplicate Contacts", "ALL")
            End Select

            Select Case cboCompanies.SelectedIndex
                Case 2
                    PreferencesDuplicate.SetValue("Duplicate Companies", "SELECTABLE")
                Case 1
                    PreferencesDuplicate.SetValue("Duplicate Companies", "NONE")
                Case Else
                    PreferencesDuplicate.SetValue("Duplicate Companies", "ALL")
            End Select

            Select Case cboGroup.SelectedIndex
                Case 2
                    PreferencesDuplicate.SetValue("Duplicate Groups", "SELECTABLE")
                Case 1
                    PreferencesDuplicate.SetValue("Duplicate Groups", "NONE")
                Case Else
                    PreferencesDuplicate.SetValue("Duplicate Groups", "ALL")
            End Select

            Select Case cboOpportunities.SelectedIndex
                Case 2
                    PreferencesDuplicate.SetValue("Duplicate Opportunities", "SELECTABLE")
                Case 1
                    PreferencesDuplicate.SetValue("Duplicate Opportunities", "NONE")
                Case Else
                    PreferencesDuplicate.SetValue("Duplicate Opportunities", "ALL")
            End Select

            'Save field names
            For Each dr As DataRow In dsStructure.Tables(0).Rows
                ' Boolean.ToString gives "True" or "False", and upper-casing makes it "TRUE" or
                ' "FALSE" to match the comparison in PopulateFields. A DBNull value would give an
                ' empty string and read back as unchecked.
                PreferencesDuplicate.SetValue("Duplicate Field " + dr("Alias").ToString, dr("Duplicate").ToString.ToUpper)
            Next

            'Save children tables
            For Each item As CustomEntityDescriptor In chklstCustomTable.Items
                ' Every table is first reset to FALSE and the checked ones are then set to TRUE,
                ' so unchecking a table overwrites an earlier TRUE.
                PreferencesDuplicate.SetValue("Duplicate Table " + item.Name, "FALSE")
            Next
            For Each item As CustomEntityDescriptor In chklstCustomTable.CheckedItems
                PreferencesDuplicate.SetValue("Duplicate Table " + item.Name, "TRUE")
            Next

            If DisplayMessagebox Then MessageBox.Show("Duplicate pattern saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' Errors are logged under "uiBtnSave_Click" even when the call came from the OK
            ' button.
            LogError.Write(ex, "uiBtnSave_Click")
        End Try
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' OK saves the same keys as Save so that the pattern the caller is about to use is also
        ' the one stored for the next opening.
        SavePreferences(False)
    End Sub
#End Region

End Class
