' Lets the user pick a field from one of four record types (Contact, Company, Group, Opportunity)
' and returns that choice to the caller. The constructor fills the type combo with named items
' whose Value holds the table enum. On load, the combo is preset from the host's current view, and
' each change of selection reloads the field list through PopulateFields. OK or a double-click
' closes the form with DialogResult OK, after which the caller reads GetFieldName and
' GetTableName. Button1 opens the host's field definition dialog and reloads the list afterwards.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Imports Objects = Gallanex.Common.Classes.Objects

Public Class frmSelectCustomField
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private ACTTableName As ACTData.ACTTableName
    Private FieldDataType As Act.Framework.Database.FieldDataType

    ''' <summary>
    ''' Requires an item to be selected in lstFields; with none, the member access on Nothing
    ''' throws.
    ''' </summary>
    Public ReadOnly Property GetFieldName() As String
        Get
            Return lstFields.SelectedItem.value.ToString
        End Get
    End Property

    ''' <summary>
    ''' Converts the selected item's Value back to the table enum, so choosing "Company" yields
    ''' ACTTableNameCompany.
    ''' </summary>
    Public ReadOnly Property GetTableName() As ACTData.ACTTableName
        Get
            Return CInt(CType(cboTableType.SelectedItem, Objects.ObjectNamed).Value)
        End Get
    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, _
    ByVal ACTTableName As ACTData.ACTTableName, ByVal FieldDataType As Act.Framework.Database.FieldDataType)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTTableName = ACTTableName
        Me.FieldDataType = FieldDataType

        ' myLoad and Button1_Click map by index and depend on this item order, so add or reorder
        ' entries in all three places together.
        cboTableType.Items.Add(New Objects.ObjectNamed(ACTData.ACTTableName.ACTTableNameContacts, "Contact"))
        cboTableType.Items.Add(New Objects.ObjectNamed(ACTData.ACTTableName.ACTTableNameCompany, "Company"))
        cboTableType.Items.Add(New Objects.ObjectNamed(ACTData.ACTTableName.ACTTableNameGroups, "Group"))
        cboTableType.Items.Add(New Objects.ObjectNamed(ACTData.ACTTableName.ACTTableNameOpportunities, "Opportunity"))
        cboTableType.DisplayMember = "Name"

    End Sub


    ''' <summary>
    ''' The combo starts with no selection (index -1), so assigning any index raises
    ''' SelectedIndexChanged, which fills the field list. For example, the view
    ''' "Act.UI.ICompanyDetailView" selects index 1 (Company), and unknown views fall back to
    ''' Contact.
    ''' </summary>
    Private Sub myLoad() Handles Me.Load
        Select Case HostApplication.CurrentViewName
            Case "Act.UI.IContactListView", "Act.UI.IContactDetailView"
                cboTableType.SelectedIndex = 0
            Case "Act.UI.ICompanyListView", "Act.UI.ICompanyDetailView"
                cboTableType.SelectedIndex = 1
            Case "Act.UI.IGroupListView", "Act.UI.IGroupDetailView"
                cboTableType.SelectedIndex = 2
            Case "Act.UI.IOpportunityView", "Act.UI.IOpportunityDetailView"
                cboTableType.SelectedIndex = 3
            Case Else
                cboTableType.SelectedIndex = 0
        End Select
    End Sub

    Private Sub lstCustomTables_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        ' Gives the same result as the OK button, so double-clicking a field confirms the choice.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cboTableType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTableType.SelectedIndexChanged
        PopulateFields()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim DefineFieldsDialog As Act.UI.Database.DefineFieldsDialog
        Dim RecordType As Act.Framework.RecordType

        ' The record type comes from the type selected in cboTableType, using the item order set
        ' in the constructor. No selection falls back to Contact.
        Select Case cboTableType.SelectedIndex
            Case 0
                RecordType = Act.Framework.RecordType.Contact
            Case 1
                RecordType = Act.Framework.RecordType.Company
            Case 2
                RecordType = Act.Framework.RecordType.Group
            Case 3
                RecordType = Act.Framework.RecordType.Opportunity
            Case Else
                RecordType = Act.Framework.RecordType.Contact
        End Select

        ' Notifications are suspended and the database is locked while the dialog runs, then
        ' released in reverse order below.
        Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
        HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.User)

        DefineFieldsDialog = New Act.UI.Database.DefineFieldsDialog(HostFramework, Act.UI.Database.DefineFieldsDialogMode.View, RecordType)
        DefineFieldsDialog.ShowDialog()
        DefineFieldsDialog.Dispose()

        ' Any exception during unlock, resume or schema refresh is swallowed so that
        ' PopulateFields still runs and can show fields defined in the dialog.
        Try
            HostFramework.Database.UnlockDatabase()
            Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            HostFramework.Fields.RefreshSchema()
        Catch ex As Exception
            ' sledgehammer method!
        End Try
        PopulateFields()
    End Sub

End Class
