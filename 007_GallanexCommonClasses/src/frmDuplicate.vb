' Lets the user choose what gets copied when a custom entity record is duplicated. There is one
' combo box each for contacts, companies, groups and opportunities, a grid of the entity's fields
' with a Duplicate flag, and a checked list of child tables. The constructor loads all three from
' the Preferences_View store. Both Save and OK write the choices back through SavePreferences; OK
' does so without a message box. Callers can read the chosen fields and child tables through
' getFields and getChildTables.
Imports Gallanex.Common.Utilities
Imports System.Collections.Generic
Imports Act.UI.ActDataEntryManager
Imports Act.Framework.CustomEntities
Imports Act.Shared.Extensions
Imports Gallanex.Common.GridEx.GridExFunctions

Public Class frmDuplicate

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private EntityManager As CustomEntityManager(Of CustomSubEntityGallanex)
    Private PreferencesDuplicate As Preferences_View
    ''' <summary>
    ''' Backing field for the dsStructure property; it holds the schema DataSet that PopulateFields
    ''' builds and the grid displays.
    ''' </summary>
    Private _dsStructure As DataSet

    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal PreferencesDuplicate As Preferences_View)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityManager = EntityManager
        Me.PreferencesDuplicate = PreferencesDuplicate

        ' The grid style is applied here, before PopulateFields binds data to GridEX1.
        GridExSetDefaultStyle(GridEX1)

        ' The combo boxes are filled first so the OK button state is settled before the field grid
        ' and child-table list are loaded.
        PopulateCheckBoxes()
        PopulateFields()
        PopulateChildTables()

    End Sub


    ''' <summary>
    ''' Maps each stored preference string to a combo index: "SELECTABLE" gives 2, "NONE" gives 1,
    ''' and anything else, including an unset value, gives 0. SavePreferences performs the reverse
    ''' mapping.
    ''' </summary>
    Private Sub PopulateCheckBoxes()
        'If there is no duplicate status for this hosting user then set the default
        'This is in preferences Values Table.

        Dim dbStringValue As String

        Try

            ' The four handlers have no Handles clause and are attached only at the end of this
            ' method. On the first call these removals do nothing, and the handlers stay detached
            ' while the indexes are set in code.
            RemoveHandler cboContacts.SelectedIndexChanged, AddressOf Me.cboContacts_SelectedIndexChanged
            RemoveHandler cboGroup.SelectedIndexChanged, AddressOf Me.cboGroup_SelectedIndexChanged
            RemoveHandler cboCompanies.SelectedIndexChanged, AddressOf Me.cboCompanies_SelectedIndexChanged
            RemoveHandler cboOpportunities.SelectedIndexChanged, AddressOf Me.cboOpportunities_SelectedIndexChanged

            ' Example: a stored value of "NONE" selects index 1, while an empty or unknown value
            ' falls through to index 0.
            dbStringValue = PreferencesDuplicate.GetValue("Duplicate Contacts")
            Select Case dbStringValue
                Case "SELECTABLE" : cboContacts.SelectedIndex = 2
                Case "NONE" : cboContacts.SelectedIndex = 1
                Case Else : cboContacts.SelectedIndex = 0
            End Select

            dbStringValue = PreferencesDuplicate.GetValue("Duplicate Companies")
            Select Case dbStringValue
                Case "SELECTABLE" : cboCompanies.SelectedIndex = 2
                Case "NONE" : cboCompanies.SelectedIndex = 1
                Case Else : cboCompanies.SelectedIndex = 0
            End Select

            dbStringValue = PreferencesDuplicate.GetValue("Duplicate Groups")
            Select Case dbStringValue
                Case "SELECTABLE" : cboGroup.SelectedIndex = 2
                Case "NONE" : cboGroup.SelectedIndex = 1
                Case Else : cboGroup.SelectedIndex = 0
            End Select

            dbStringValue = PreferencesDuplicate.GetValue("Duplicate Opportunities")
            Select Case dbStringValue
                Case "SELECTABLE" : cboOpportunities.SelectedIndex = 2
                Case "NONE" : cboOpportunities.SelectedIndex = 1
                Case Else : cboOpportunities.SelectedIndex = 0
            End Select

            ' Evaluated once after all four combos are set, instead of once per index change.
            SetOKState()

            ' From here on, each user change to a combo re-evaluates whether OK is enabled.
            AddHandler cboContacts.SelectedIndexChanged, AddressOf Me.cboContacts_SelectedIndexChanged
            AddHandler cboGroup.SelectedIndexChanged, AddressOf Me.cboGroup_SelectedIndexChanged
            AddHandler cboCompanies.SelectedIndexChanged, AddressOf Me.cboCompanies_SelectedIndexChanged
            AddHandler cboOpportunities.SelectedIndexChanged, AddressOf Me.cboOpportunities_SelectedIndexChanged

        Catch ex As Exception
            LogError.Write(ex, "PopulateCheckBoxes")
        End Try


    End Sub
    ''' <summary>
    ''' Lists the custom sub-entities by DisplayName in sorted order and pre-checks those whose
    ''' "Duplicate Table &lt;Name&gt;" preference is "TRUE".
    ''' </summary>
    Private Sub PopulateChildTables()


        Try
            'Note that an CustomEntityDescriptor class is an collectionbox of children tables of a entity.
            'Not to be mixed with the DataGrid of duplicate fields with a datatable in Net_GridExDuplicate
            chklstCustomTable.Items.AddRange(HostFramework.CustomEntities.GetCustomSubEntities)
            chklstCustomTable.DisplayMember = "DisplayName"
            chklstCustomTable.Sorted = True

            'Set the checkboxes per child table in the chklstCustomTable
            For i As Integer = 0 To chklstCustomTable.Items.Count - 1
                If PreferencesDuplicate.GetValue("Duplicate Table " + chklstCustomTable.Items(i).Name) = "TRUE" Then
                    chklstCustomTable.SetItemChecked(i, True)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateChildTables")
        End Try

    End Sub
    ''' <summary>
    ''' Builds the field schema for the managed entity and adds a Boolean Duplicate column that
    ''' drives the grid checkboxes.
    ''' </summary>
    Private Sub PopulateFields()
        Dim dr As DataRow

        Try
            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, HostFramework.CustomEntities.GetEntityDescriptor(EntityManager.ManagedEntity.Name))

            dsStructure.Tables(0).Columns.Add(New DataColumn("Duplicate", Type.GetType("System.Boolean")))

            ' First use: when "Duplicate Status" is not "TRUE", every field is flagged and stored
            ' as "TRUE", and the status is then set. Later openings take the else branch and read
            ' each field's own stored value.
            If PreferencesDuplicate.GetValue("Duplicate Status") <> "TRUE" Then
                For Each dr In dsStructure.Tables(0).Rows
                    dr.Item("Duplicate") = True
                    PreferencesDuplicate.SetValue("Duplicate Field " & dr.Item("Alias").ToString, "TRUE")
                Next
                PreferencesDuplicate.SetValue("Duplicate Status", "TRUE")
            Else
                For Each dr In dsStructure.Tables(0).Rows
                    ' Only an exact "TRUE" marks the field; "FALSE" or a missing value clears it.
                    If PreferencesDuplicate.GetValue("Duplicate Field " + dr("Alias")) = "TRUE" Then
                        dr("Duplicate") = True
                    Else
                        dr("Duplicate") = False
                    End If
                Next
            End If

            If Not dsStructure Is Nothing Then
                'Attacht the copied dsStructure into the GridEX
                Me.GridEX1.SetDataBinding(dsStructure.Tables("Schema"), "")
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateFields")
        End Try

    End Sub
    Private Sub MyBase_Load() Handles MyBase.Load
        ' Selects the first grid row once the form has loaded.
        GridEX1.Row = 0 'In order to select the first row

    End Sub

    Private Sub uiBtnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectAll.Click
        ' Sets every row's Duplicate flag to True and refreshes the grid after each row.
        For Each dr As DataRow In dsStructure.Tables(0).Rows
            dr("Duplicate") = True
            Me.GridEX1.Refresh()
        Next
    End Sub

    Private Sub uiBtnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectNone.Click
        ' Clears every row's Duplicate flag, refetching the grid after each row.
        For Each dr As DataRow In dsStructure.Tables(0).Rows
            dr("Duplicate") = False
            Me.GridEX1.Refetch()
        Next
    End Sub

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

    ''' <summary>
    ''' OK is disabled only when all four combos sit at index 1 ("NONE"), meaning no related records
    ''' would be copied. Any other combination enables it.
    ''' </summary>
    Private Sub SetOKState()
        Try
            If cboContacts.SelectedIndex = 1 And cboGroup.SelectedIndex = 1 And
               cboCompanies.SelectedIndex = 1 And cboOpportunities.SelectedIndex = 1 Then
                uiBtnOK.Enabled = False
            Else
                uiBtnOK.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetOKState")
        End Try
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        SavePreferences(True)

    End Sub

    ''' <summary>
    ''' Writes the combo choices, the per-field flags and the child-table checks back to the
    ''' preferences store. The DisplayMessagebox argument only controls whether a confirmation box
    ''' appears.
    ''' </summary>
    Private Sub SavePreferences(ByVal DisplayMessagebox As Boolean)
        Dim dr As DataRow
        Dim cedChildTable As CustomEntityDescriptor
        Try
            ' Subtracting 1 shifts the index: 2 becomes 1 ("SELECTABLE"), 1 becomes 0 ("NONE"),
            ' and 0 or -1 (no selection) fall to "ALL". This mirrors the read in
            ' PopulateCheckBoxes.
            Select Case cboContacts.SelectedIndex - 1
                Case 1
                    PreferencesDuplicate.SetValue("Duplicate Contacts", "SELECTABLE")
                Case 0
                    PreferencesDuplicate.SetValue("Duplicate Contacts", "NONE")
                Case Else
                    PreferencesDuplicate.SetValue("Duplicate Contacts", "ALL")
            End Select
            Select Case cboCompanies.SelectedIndex - 1
                Case 1
                    PreferencesDuplicate.SetValue("Duplicate Companies", "SELECTABLE")
                Case 0
                    PreferencesDuplicate.SetValue("Duplicate Companies", "NONE")
                Case Else
                    PreferencesDuplicate.SetValue("Duplicate Companies", "ALL")
            End Select

            Select Case cboGroup.SelectedIndex - 1
                Case 1
                    PreferencesDuplicate.SetValue("Duplicate Groups", "SELECTABLE")
                Case 0
                    PreferencesDuplicate.SetValue("Duplicate Groups", "NONE")
                Case Else
                    PreferencesDuplicate.SetValue("Duplicate Groups", "ALL")
            End Select

            Select Case cboOpportunities.SelectedIndex - 1
                Case 1
                    PreferencesDuplicate.SetValue("Duplicate Opportunities", "SELECTABLE")
                Case 0
                    PreferencesDuplicate.SetValue("Duplicate Opportunities", "NONE")
                Case Else
                    PreferencesDuplicate.SetValue("Duplicate Opportunities", "ALL")
            End Select

            For Each dr In dsStructure.Tables(0).Rows
                ' A Boolean's ToString gives "True" or "False". Upper-casing it yields the "TRUE"
                ' that PopulateFields compares against.
                PreferencesDuplicate.SetValue("Duplicate Field " & dr("Alias").ToString, dr("Duplicate").ToString.ToUpper)
            Next

            'First unset all the child tables names (checkbox = TRUE/FALSE) so that afterwards
            For Each cedChildTable In chklstCustomTable.Items
                ' Every listed table is reset to "FALSE" first, so a table unchecked since the
                ' last save loses its earlier "TRUE".
                PreferencesDuplicate.SetValue("Duplicate Table " & cedChildTable.Name, "FALSE")
            Next
            'Than after save the ones which are checked.
            For Each cedChildTable In chklstCustomTable.CheckedItems
                ' The second pass marks only the checked tables as "TRUE".
                PreferencesDuplicate.SetValue("Duplicate Table " & cedChildTable.Name, "TRUE")
            Next

            If DisplayMessagebox Then
                MessageBox.Show("Duplicate pattern saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Errors are logged under the uiBtnSave_Click tag, whichever button called this
            ' method.
            LogError.Write(ex, "uiBtnSave_Click")
        End Try

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' OK saves the same preferences as Save but skips the confirmation box.
        SavePreferences(False)

    End Sub
    ''' <summary>
    ''' Returns the DataSet the grid is bound to, including the Duplicate column and any edits made
    ''' in the grid.
    ''' </summary>
    Friend ReadOnly Property getFields() As DataSet
        Get
            Return dsStructure
        End Get
    End Property
    ''' <summary>
    ''' Returns the list box's CheckedItems collection, whose entries are the CustomEntityDescriptor
    ''' objects added in PopulateChildTables.
    ''' </summary>
    Friend ReadOnly Property getChildTables() As CheckedListBox.CheckedItemCollection
        Get
            Return chklstCustomTable.CheckedItems
        End Get
    End Property
    ''' <summary>
    ''' Private wrapper over _dsStructure; it is assigned only in PopulateFields.
    ''' </summary>
    Private Property dsStructure() As DataSet
        Get
            Return _dsStructure
        End Get
        Set(ByVal Value As DataSet)
            _dsStructure = Value
        End Set
    End Property
End Class
