' Shows a dialog where the user picks an entity type and then one of its fields. The constructor
' stores the host framework and fills the table list. Selecting a table raises
' SelectedIndexChanged, and PopulateFieldList then sends the upper-cased table name to one
' Populate method, which loads the field list from that entity's field descriptors.
' Double-clicking a field closes the dialog with OK, and the caller then reads GetFieldName and
' GetTableName.
Imports Act.Shared.Collections
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Public Class frmSelectField
    Dim HostFramework As Act.Framework.ActFramework

    Public ReadOnly Property GetFieldName() As String
        Get
            ' Reads the live selection as text, so call it after the dialog returns OK with a
            ' field selected; with no selection, SelectedItem is Nothing.
            Return lstFields.SelectedItem.ToString
        End Get
    End Property

    Public ReadOnly Property GetTableName() As Gallanex.Common.Classes.ACTData.ACTTableName
        Get
            ' Takes the selected table name as a string and converts it to the declared return
            ' type on return.
            Return lstTables.SelectedItem.ToString
        End Get
    End Property

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal defaultTable As String, ByVal defaultField As String)

        ' This call is required by designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework

        ' HostFramework must already be set here: selecting "Contact" inside PopulateTables raises
        ' SelectedIndexChanged, and the field loaders read HostFramework.
        PopulateTables()

        ' The table is set first so that its field list is loaded before the default field is
        ' looked up in it. Exceptions are swallowed so that an unusable default leaves the Contact
        ' selection in place.
        Try
            lstTables.SelectedItem = defaultTable
            lstFields.SelectedItem = defaultField
        Catch ex As Exception

        End Try
    End Sub
    Private Sub PopulateTables()
        Try
            ' Only these four names are offered, so in practice the dispatch in PopulateFieldList
            ' reaches the Contact, Company, Group and Opportunity loaders.
            lstTables.Items.Clear()
            lstTables.Items.Add("Contact")
            lstTables.Items.Add("Company")
            lstTables.Items.Add("Group")
            lstTables.Items.Add("Opportunity")

            lstTables.SelectedItem = "Contact"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lstTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTables.SelectedIndexChanged
        PopulateFieldList()
    End Sub
    Private Sub PopulateFieldList()
        Try
            ' The data source is cleared before Items.Clear because WinForms does not allow Items
            ' to be changed while the list is data-bound. The Documents loader is the one that
            ' binds it.
            lstFields.DataSource = Nothing
            lstFields.Items.Clear()

            ' Each case label compares in upper case, so "Opportunity" becomes "OPPORTUNITY" and
            ' matches. Any name with no case of its own goes to PopulateCustomFields already
            ' upper-cased.
            Select Case lstTables.SelectedItem.ToString.ToUpper
                Case "Activity".ToUpper
                    PopulateActivityFields()
                Case "CONTACT"
                    PopulateContactFields()
                Case "COMPANY"
                    PopulateCompanyFields()
                Case "Document".ToUpper
                    PopulateDocumentsFields()
                Case "GROUP"
                    PopulateGroupFields()
                Case "History".ToUpper
                    PopulateHistoryFields()
                Case "Note".ToUpper
                    PopulateNoteFields()
                Case "OPPORTUNITY"
                    PopulateOpportunityFields()
                Case Else
                    PopulateCustomFields(lstTables.SelectedItem.ToString.ToUpper)
            End Select
            ' Selects the first field. If the loader added nothing, index 0 is out of range, and
            ' the exception is caught and logged below.
            lstFields.SelectedIndex = 0
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try
    End Sub
    Public Sub PopulateActivityFields()
        Try
            lstFields.DataSource = Nothing

            ' Items are plain display-name strings, so the text shown and the value of
            ' GetFieldName are both that name.
            For Each Item As Act.Framework.Activities.ActivityFieldDescriptor In HostFramework.Activities.GetFieldDescriptors
                lstFields.Items.Add(Item.DisplayName)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "DisplayName"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try
    End Sub
    Public Sub PopulateCompanyFields()
        Try
            lstFields.DataSource = Nothing

            For Each Item As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                lstFields.Items.Add(Item.DisplayName)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "DisplayName"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try
    End Sub
    Public Sub PopulateContactFields()
        Try
            lstFields.DataSource = Nothing

            For Each Item As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                lstFields.Items.Add(Item.DisplayName)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "DisplayName"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try
    End Sub
    Public Sub PopulateCustomFields(ByVal sEntityname As String)
        Try
            lstFields.DataSource = Nothing

            ' A custom entity is resolved in two steps: its descriptor, then a sub-entity manager
            ' typed on CustomSubEntityGallanex. If either step returns Nothing, the field list
            ' stays empty.
            If sEntityname IsNot Nothing Then
                Dim ced As CustomEntities.CustomEntityDescriptor
                ced = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityname)
                If ced IsNot Nothing Then

                    Dim cesm As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
                    cesm = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(ced)
                    If cesm IsNot Nothing Then

                        For Each Item As CustomEntities.CustomEntityFieldDescriptor In cesm.GetCustomEntityFieldDescriptors
                            lstFields.Items.Add(Item.DisplayName)
                        Next


                    End If
                End If
                lstFields.DisplayMember = "DisplayName"
                lstFields.ValueMember = "DisplayName"
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_CustomFields")
        End Try
    End Sub
    Public Sub PopulateDocumentsFields()
        Try
            lstFields.DataSource = Nothing
            ' This is the only loader that binds a data source instead of adding items. The rows
            ' show their Name member, and their Value member is the value.
            lstFields.DataSource = Documents.GetDocumentMergeFields(HostFramework, False)
            lstFields.DisplayMember = "Name"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try
    End Sub
    Public Sub PopulateGroupFields()
        Try
            lstFields.DataSource = Nothing

            For Each Item As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                lstFields.Items.Add(Item.DisplayName)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try
    End Sub
    Public Sub PopulateHistoryFields()
        Try

            lstFields.DataSource = Nothing

            For Each Item As Act.Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                ' History and Note add the descriptor objects themselves rather than their names.
                ' The DisplayMember set below chooses the text shown, while GetFieldName uses each
                ' object's ToString.
                lstFields.Items.Add(Item)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try
    End Sub
    Public Sub PopulateNoteFields()
        Try

            lstFields.DataSource = Nothing

            For Each Item As Act.Framework.Notes.NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors
                lstFields.Items.Add(Item)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try
    End Sub
    Public Sub PopulateOpportunityFields()
        Try
            lstFields.DataSource = Nothing

            For Each Item As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                lstFields.Items.Add(Item.DisplayName)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")
        End Try
    End Sub

    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        ' Setting the OK result lets a caller that used ShowDialog tell a confirmed pick from a
        ' cancel before it reads the getters.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
