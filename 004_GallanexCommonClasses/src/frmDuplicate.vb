' Lets the user choose what a record duplication copies, and keeps those choices in a preferences
' store. The choices are the record's fields, four related lists (contacts, companies, groups,
' opportunities) each set to all, none or selectable, a set of custom sub-entity tables, and a
' copy count. Both constructors store the host objects, then fill the combo boxes, the field grid
' and the table list from the preferences, in that order. The field list lives in dsStructure, a
' schema DataSet with an added boolean "Duplicate" column that the grid is bound to. Saving writes
' these choices back under the keys the populate methods read, plus the copy count, and getFields
' and getDuplicateCounter expose the chosen fields and count.
Imports Act.Classes
Imports Act.Framework.Activities
Imports Act.Framework.Common
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Act.Framework


Public Class frmDuplicate

#Region "Variables"

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private EntityManager As CustomEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' When set, the field grid is built from the activity schema instead of the custom entity
    ''' schema; the second constructor leaves it Nothing.
    ''' </summary>
    Private Activity As Activity
    Private SubEntityActivityExtended As CustomSubEntityGallanex
    Private PreferencesDuplicate As Preferences_View

    ''' <summary>
    ''' Schema of the record being duplicated; Tables(0) holds one row per field, with an "Alias"
    ''' column used in preference keys and the "Duplicate" flag added in PopulateFields.
    ''' </summary>
    Private _dsStructure As DataSet
    Private Property dsStructure() As DataSet
        Set(ByVal value As DataSet)
            _dsStructure = value
        End Set
        Get
            Return _dsStructure
        End Get
    End Property
    ''' <summary>
    ''' Returns the same DataSet the grid edits, so the "Duplicate" flags read from it are the
    ''' user's current choices.
    ''' </summary>
    Friend ReadOnly Property getFields() As DataSet
        Get
            Return dsStructure
        End Get
    End Property
    ''' <summary>
    ''' The numeric control's Decimal value is converted implicitly to Integer.
    ''' </summary>
    Friend Function getDuplicateCounter() As Integer
        Return numDuplicateCounter.Value
    End Function

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Constructor for duplicating an activity; because Activity is set here, PopulateFields loads
    ''' the activity schema.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal Activity As Activity, _
                   ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal SubEntityActivityExtended As CustomSubEntityGallanex, _
                   ByVal PreferencesDuplicate As Preferences_View)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityManager = EntityManager
        Me.PreferencesDuplicate = PreferencesDuplicate
        Me.Activity = Activity
        Me.SubEntityActivityExtended = SubEntityActivityExtended
        ' The grid is styled before PopulateFields binds data to it.
        GridExSetDefaultStyle(Me.GridEX1)
        PopulateCheckBoxes()
        PopulateFields()
        PopulateChildTables()
    End Sub

    ''' <summary>
    ''' Constructor for duplicating a custom entity record; Activity stays Nothing, so the field
    ''' list comes from the entity manager's descriptor.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal PreferencesDuplicate As Preferences_View)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityManager = EntityManager
        Me.PreferencesDuplicate = PreferencesDuplicate
        GridExSetDefaultStyle(Me.GridEX1)
        PopulateCheckBoxes()
        PopulateFields()
        PopulateChildTables()
    End Sub

#End Region

#Region "Helper Functions"

    'Combo box configuration
    Private Sub PopulateCheckBoxes()
        ' Maps each stored value to a combo index: "SELECTABLE" to 2, "NONE" to 1, and anything
        ' else, including a key never saved, to 0, which SavePreferences writes back as "ALL".
        Try
            ' Handlers are detached while the four indexes are set, so SetOKState is not run once
            ' per change; it is called once after all four are set, and the handlers are attached
            ' afterwards so later user changes update the OK button.
            RemoveHandler cboContacts.SelectedIndexChanged, AddressOf Me.cboContacts_SelectedIndexChanged
            RemoveHandler cboGroup.SelectedIndexChanged, AddressOf Me.cboGroup_SelectedIndexChanged
            RemoveHandler cboCompanies.SelectedIndexChanged, AddressOf Me.cboCompanies_SelectedIndexChanged
            RemoveHandler cboOpportunities.SelectedIndexChanged, AddressOf Me.cboOpportunities_SelectedIndexChanged

            Select Case PreferencesDuplicate.GetValue("Duplicate Contacts")
                Case "SELECTABLE"
                    cboContacts.SelectedIndex = 2
                Case "NONE"
                    cboContacts.SelectedIndex = 1
                Case Else
                    cboContacts.SelectedIndex = 0
            End Select

            Select Case PreferencesDuplicate.GetValue("Duplicate Companies")
                Case "SELECTABLE"
                    cboCompanies.SelectedIndex = 2
                Case "NONE"
                    cboCompanies.SelectedIndex = 1
                Case Else
                    cboCompanies.SelectedIndex = 0
            End Select

            Select Case PreferencesDuplicate.GetValue("Duplicate Groups")
                Case "SELECTABLE"
                    cboGroup.SelectedIndex = 2
                Case "NONE"
                    cboGroup.SelectedIndex = 1
                Case Else
                    cboGroup.SelectedIndex = 0
            End Select

            Select Case PreferencesDuplicate.GetValue("Duplicate Opportunities")
                Case "SELECTABLE"
                    cboOpportunities.SelectedIndex = 2
                Case "NONE"
                    cboOpportunities.SelectedIndex = 1
                Case Else
                    cboOpportunities.SelectedIndex = 0
            End Select
            SetOKState()

            AddHandler cboContacts.SelectedIndexChanged, AddressOf Me.cboContacts_SelectedIndexChanged
            AddHandler cboGroup.SelectedIndexChanged, AddressOf Me.cboGroup_SelectedIndexChanged
            AddHandler cboCompanies.SelectedIndexChanged, AddressOf Me.cboCompanies_SelectedIndexChanged
            AddHandler cboOpportunities.SelectedIndexChanged, AddressOf Me.cboOpportunities_SelectedIndexChanged

        Catch ex As Exception
            LogError.Write(ex, "PopulateCheckBoxes")
        End Try
    End Sub

    'List all the tables that we can select
    Private Sub PopulateChildTables()
        Try
            ' Lists every custom sub-entity the framework reports; the items are the descriptors
            ' themselves, shown by DisplayName.
            chklstCustomTable.Items.AddRange(HostFramework.CustomEntities.GetCustomSubEntities)
            chklstCustomTable.DisplayMember = "DisplayName"
            ' Sorting is turned on before the check loop, so index i refers to the sorted position
            ' and SetItemChecked marks the same item whose Name was read.
            chklstCustomTable.Sorted = True

            'Set state for those being duplicated
            For i As Integer = 0 To chklstCustomTable.Items.Count - 1
                ' Only the exact value "TRUE" checks a table; a missing key or "FALSE" leaves it
                ' unchecked.
                If PreferencesDuplicate.GetValue("Duplicate Table " + chklstCustomTable.Items(i).Name) = "TRUE" Then chklstCustomTable.SetItemChecked(i, True)
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateChildTables")
        End Try
    End Sub

    'List all the fields of the record, check those needing to be duplicated
    Private Sub PopulateFields()
        Try
            If Activity IsNot Nothing Then
                dsStructure = DataSchema.PopulateSchemaFromACT(HostFramework, "JUSTACTIVITY")
            Else
                dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, HostFramework.CustomEntities.GetEntityDescriptor(EntityManager.ManagedEntity.Name))
            End If
            ' Adds the checkbox column the grid shows; it starts empty, so each row gets a value
            ' in one of the two branches below.
            dsStructure.Tables(0).Columns.Add(New DataColumn("Duplicate", System.Type.GetType("System.Boolean")))

            'If the preferences not been set before, check all the fields and set the preferences since we always save them
            If PreferencesDuplicate.GetValue("Duplicate Status") <> "TRUE" Then
                For Each tRowS As DataRow In dsStructure.Tables(0).Rows
                    tRowS("Duplicate") = True
                    PreferencesDuplicate.SetValue("Duplicate Field " + tRowS("Alias").ToString, "TRUE")
                Next
                PreferencesDuplicate.SetValue("Duplicate Status", "TRUE")
            Else
                'check those fields selected from previous preferences.
                For Each tRowD As DataRow In dsStructure.Tables(0).Rows
                    ' Compares with "TRUE" exactly; a field that has no stored key shows
                    ' unchecked.
                    If PreferencesDuplicate.GetValue("Duplicate Field " + tRowD("Alias")) = "TRUE" Then
                        tRowD("Duplicate") = True
                    Else
                        tRowD("Duplicate") = False
                    End If
                Next
            End If

            If dsStructure IsNot Nothing Then
                ' Binds to the table named "Schema"; the flag updates above go through Tables(0).
                Me.GridEX1.SetDataBinding(dsStructure.Tables("Schema"), "")
            End If

        Catch ex As Exception
            ' Any failure is logged and the grid stays unbound.
            LogError.Write(ex, "PopulateFields")
        End Try
    End Sub

#End Region

#Region "Form Events"

    Private Sub MyBase_Load() Handles MyBase.Load
        ' Puts the grid's current row on the first field when the form opens.
        Me.GridEX1.Row = 0
    End Sub

    Private Sub uiBtnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectAll.Click
        ' Sets every field's flag; the grid is refreshed after each row so the checkboxes redraw.
        For Each R As DataRow In dsStructure.Tables(0).Rows
            R("Duplicate") = True
            GridEX1.Refresh()
        Next
    End Sub

    Private Sub uiBtnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectNone.Click
        ' Clears every flag, calling Refetch after each row so the grid reloads the bound values.
        For Each R As DataRow In dsStructure.Tables(0).Rows
            R("Duplicate") = False
            GridEX1.Refetch()
        Next
    End Sub

    Private Sub cboContacts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetOKState()
    End Sub

    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetOKState()
    End Sub

    Private Sub cboCompanies_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetOKState()
    End Sub

    Private Sub cboOpportunities_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetOKState()
    End Sub

    ''' <summary>
    ''' OK is disabled only when all four related lists are at index 1 ("NONE"); any other
    ''' combination enables it. Example: contacts 1, groups 1, companies 1, opportunities 2 leaves
    ''' OK enabled.
    ''' </summary>
    Private Sub SetOKState()
        Try
            If (cboContacts.SelectedIndex() = 1 And cboGroup.SelectedIndex() = 1 And cboCompanies.SelectedIndex() = 1 _
            And cboOpportunities.SelectedIndex() = 1) Then
                Me.uiBtnOK.Enabled = False
            Else
                Me.uiBtnOK.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetOKState")
        End Try
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        SavePreferences(True)
    End Sub

    ''' <summary>
    ''' Writes every choice to the preferences under the keys the populate methods read;
    ''' DisplayMessagebox is True only from the Save button.
    ''' </summary>
    Private Sub SavePreferences(ByVal DisplayMessagebox As Boolean)
        Try
            ' The copy count is stored as its text form.
            PreferencesDuplicate.SetValue("Duplicate Count", numDuplicateCounter.Value.ToString)

            ' Inverse of the mapping in PopulateCheckBoxes: 2 is "SELECTABLE", 1 is "NONE", and 0
            ' or no selection is "ALL".
            Select Case cboContacts.SelectedIndex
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

            For Each Row As DataRow In dsStructure.Tables(0).Rows
                ' Boolean.ToString gives "True" or "False"; upper-casing gives "TRUE" or "FALSE",
                ' the form PopulateFields compares against.
                PreferencesDuplicate.SetValue("Duplicate Field " + Row("Alias").ToString, Row("Duplicate").ToString.ToUpper)
            Next

            ' All tables are first reset to "FALSE" so a table unchecked since the last save does
            ' not keep an old "TRUE", then the checked ones are set to "TRUE".
            For Each ds As CustomEntityDescriptor In chklstCustomTable.Items
                PreferencesDuplicate.SetValue("Duplicate Table " + ds.Name, "FALSE")
            Next

            For Each ds As CustomEntityDescriptor In chklstCustomTable.CheckedItems
                PreferencesDuplicate.SetValue("Duplicate Table " + ds.Name, "TRUE")
            Next
            If DisplayMessagebox Then
                MessageBox.Show("Duplicate pattern saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Errors are logged under the Save button's name for both callers.
            LogError.Write(ex, "uiBtnSave_Click")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' OK saves the same preferences without a message; the chosen fields and count stay readable
    ''' through getFields and getDuplicateCounter.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        SavePreferences(False)
    End Sub
End Class
