' Lets the user pick an entity table and one of its fields, and turns that choice into a merge
' code of the form <<Table Field>>. The constructor fills the table list, and setting its
' selection raises lstTables_SelectedIndexChanged. That handler calls RefreshList, which calls
' PopulateFieldList, which picks one of the Populate methods by the selected table name. Each
' Populate method fills lstFields from descriptors supplied by the host ActFramework.
' Double-clicking a field closes the dialog with OK, and the caller then reads
' GetNameChildMergCode. Errors from framework calls are caught and logged through LogError.Write,
' so a failed lookup leaves the field list empty or partly filled instead of throwing.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities

Imports Act.Framework.ACTDefinitions
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Gallanex.Common.Utilities

Public Class frmDialogPrintEntityDocName
    ''' <summary>
    ''' Set once from the constructor argument and kept for the life of the dialog.
    ''' </summary>
    Private HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName
    ''' <summary>
    ''' Set to "CONTACT" before the table list is first built. RefreshList replaces it with the text
    ''' of whichever table is selected.
    ''' </summary>
    Private Entityname As String
    ''' <summary>
    ''' Holds the merge code passed to the constructor. The GetNameChildMergCode property builds its
    ''' result from the list boxes, not from this field.
    ''' </summary>
    Private NameChildMergCode As String

    ''' <summary>
    ''' The framework session used by every Populate method to get field descriptors. It must be set
    ''' before LoadPreferences runs, because building the table list fills the field list at once.
    ''' </summary>
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Read this after the dialog closes. It reflects whatever is selected in the two lists at that
    ''' moment, not the value given to the constructor.
    ''' </summary>
    Public ReadOnly Property GetNameChildMergCode() As String
        Get
            ' Both texts must be non-empty. Because And is used instead of AndAlso, both sides are
            ' evaluated. ListBox.Text is the display text of the selected item, so for descriptor
            ' items it is their DisplayName.
            If Me.lstTables.Text <> String.Empty And Me.lstFields.Text <> String.Empty Then
                ' For example, table "Contact" and field "Phone" give "<<Contact Phone>>", with a
                ' single space between the two names.
                Return "<<" + Me.lstTables.Text + " " + Me.lstFields.Text + ">>"
            Else
                ' Either list without a selection gives String.Empty, so callers should test for
                ' empty before inserting the code.
                Return String.Empty
            End If
        End Get
    End Property

    Public Sub New(ByVal HostFramework As ActFramework, ByVal NameChildMergCode As String, _
                  ByVal HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName)
        ' InitializeComponent has to run first, because LoadPreferences works on lstTables and
        ' lstFields, which it creates.
        MyBase.New()
        Me.InitializeComponent()
        ' Assigned before LoadPreferences, because that call goes on to the Populate methods,
        ' which use HostFramework.
        Me.HostFramework = HostFramework
        Me.NameChildMergCode = NameChildMergCode
        Me.HostTableName = HostTableName
        ' Runs last, so that every field is set before the list events start firing.
        Me.LoadPreferences()
    End Sub

    Private Sub LoadPreferences()
        ' This default is passed to PopulateTableList. Once a selection is made, RefreshList
        ' overwrites Entityname with the selected item's text.
        Me.Entityname = "CONTACT"
        ' The False argument is accepted by PopulateTableList but has no effect on how the list is
        ' built.
        PopulateTableList(False, Me.Entityname)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the help page through the shell, so it appears in the user's default browser. Any
        ' exception from Process.Start is not caught here.
        System.Diagnostics.Process.Start("http://www.helpdesk-vendor.example/HelpConsole2014/Impact/default.aspx?pageid=document_name_optionsns")
    End Sub

    '*****************************************************
    '* STEP 1:   14/11/2009
    '* DETAILS:  id1003:
    '* SOURCE:   GallanexCommon Document Class Library:frmIntelliFind.GridEXEntities_SelectionChanged
    '*******************************************************

    Private Sub GridEXEntities_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Delegates to RefreshList, the same path a table change takes. No Handles clause is
        ' attached in this class.
        Me.RefreshList()

    End Sub

    ''' <summary>
    ''' Fires when PopulateTableList clears or sets the selection as well as when the user clicks,
    ''' so field lists are loaded during construction.
    ''' </summary>
    Private Sub lstTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTables.SelectedIndexChanged
        '*****************************************************
        '* STEP 1:   02/09/2009
        '* DETAILS:  ID1001: - temporary as we don't have activities or history etc... yet
        '* SOURCE:   GallanexCommon Document Class Library: frmIntelliFind.SelectionChanged()
        '*******************************************************
        RefreshList()
    End Sub

    Private Sub RefreshList()
        '*****************************************************
        '* STEP 1:   02/09/2009
        '* SOURCE:   GallanexCommon Document Class Library: frmIntelliFind.SelectionChanged()
        '*******************************************************
        Try
            ' Items.Clear in PopulateTableList can raise this event with no selection. The -1
            ' guard stops PopulateFieldList from reading a missing SelectedItem.
            If lstTables.SelectedIndex <> -1 Then
                ' The table list holds plain strings, so CStr gives the display name, such as
                ' "Group".
                Entityname = CStr(Me.lstTables.SelectedItem)
                PopulateFieldList()
            End If

        Catch ex As Exception
            ' Errors are logged and swallowed, leaving the field list as the failed call left it.
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub

    Public Sub PopulateTableList(ByVal lShowCustom As Boolean, ByVal defaultEntity As String)
        Dim selectedIndex As Int32
        Try
            ' Clearing first means repeated calls rebuild the list instead of appending
            ' duplicates.
            Me.lstTables.Items.Clear()

            ' Only these four tables are offered, in this order: Contact, Company, Group,
            ' Opportunity.
            lstTables.Items.Add("Contact")
            lstTables.Items.Add("Company")
            lstTables.Items.Add("Group")
            lstTables.Items.Add("Opportunity")

            ' An unknown name, such as "NOTE", matches no Case below and keeps index 0.
            selectedIndex = 0

            ' The match ignores case, so "contact" and "CONTACT" take the same branch.
            Select Case defaultEntity.ToUpper
                Case "CONTACT"
                    selectedIndex = 1
                Case "COMPANY"
                    selectedIndex = 0
                Case "GROUP"
                    selectedIndex = 2
                Case "OPPORTUNITY"
                    selectedIndex = 3
            End Select

            ' Setting SelectedIndex raises SelectedIndexChanged, which loads the field list. If
            ' the index is already selected, no event is raised.
            Me.lstTables.SelectedIndex = selectedIndex

        Catch ex As System.Exception
            LogError.Write(ex, "PopulateTableList")
        End Try
    End Sub

    Private Sub PopulateFieldList()
        '*****************************************************
        '* STEP 1:   06/02/2010
        '* SOURCE:   LeadManager.UIToolsLeadsEditor.PopulateFieldList()
        '*******************************************************
        Try
            ' DataSource must be released before Items.Clear. Windows Forms throws when Items is
            ' changed while a DataSource is bound, and PopulateDocumentsFields leaves one bound.
            Me.lstFields.DataSource = Nothing
            Me.lstFields.Items.Clear()

            ' Both sides are uppercased, so the match ignores case. This line assumes a table is
            ' selected; RefreshList's -1 check guarantees that on its path.
            Select Case Me.lstTables.SelectedItem.ToString.ToUpper
                Case "Activity".ToUpper
                    PopulateActivityFields()
                Case "Association".ToUpper
                    PopulateAssociationFields()
                Case "Contact".ToUpper
                    PopulateContactFields()
                Case "Company".ToUpper
                    PopulateCompanyFields()
                Case "Document".ToUpper
                    PopulateDocumentsFields()
                Case "Group".ToUpper
                    PopulateGroupFields()
                Case "History".ToUpper
                    PopulateHistoryFields()
                Case "Note".ToUpper
                    PopulateNoteFields()
                Case "Opportunity".ToUpper
                    PopulateOpportunityFields()
                ' Either spelling leads to the same opportunity-product field list.
                Case "PRODUCT_SERVICE".ToUpper, "OPPORTUNITY PRODUCT".ToUpper
                    PopulateOpportunityProductFields()
                Case Else
                    ' Any name not listed above is treated as a custom entity and passed
                    ' uppercased, for example "CUSTOM PROJECTS".
                    PopulateCustomFields(Me.lstTables.SelectedItem.ToString.ToUpper)
            End Select


        Catch ex As System.Exception
            ' The exception is logged under a frmIntelliFind tag, so search the log by that tag.
            LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try
    End Sub

    Public Sub PopulateActivityFields()
        '*****************************************************
        '* STEP 1: 03/01/2010
        '* SOURCE: 1. Act.Framework.Activities.ActivityManager
        '*         2. Act.Framework.MutableEntities.MutableEntityManager
        '*******************************************************
        Try
            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            ' The descriptor array comes from the framework on each call. Nothing is cached, so
            ' fields added to the database show up the next time a table is selected.
            Dim fields = Me.HostFramework.Activities.GetFieldDescriptors

            Dim activityFieldDesriptor As ActivityFieldDescriptor
            For i = 0 To fields.Length - 1
                activityFieldDesriptor = fields(i)
                ' The descriptor object itself is stored, not its name. DisplayMember decides what
                ' the user sees.
                Me.lstFields.Items.Add(activityFieldDesriptor)
            Next

            ' DisplayMember is set after the items are added and still applies to them; here it
            ' shows each descriptor's DisplayName.
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try

    End Sub

    ''' <summary>
    ''' Resets the binding and sets Name and Value as the member names, the same pair used for the
    ''' bound document fields. It adds no items of its own.
    ''' </summary>
    Public Sub PopulateAssociationFields()
        Try

            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            With Me.lstFields
                .DisplayMember = "Name"
                .ValueMember = "Value"
            End With

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_AssociationFields")

        End Try
    End Sub

    Public Sub PopulateCompanyFields()
        '*****************************************************
        '* STEP 1: 15/12/2009
        '* SOURCE: Act.Framework.MutableEntities.MutableEntityManager
        '*******************************************************
        Try
            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            ' The company descriptors are added one by one, the same way as for activities.
            Dim fields = Me.HostFramework.Companies.GetFieldDescriptors

            Dim companyFieldDesriptor As CompanyFieldDescriptor
            For i = 0 To fields.Length - 1
                companyFieldDesriptor = fields(i)
                Me.lstFields.Items.Add(companyFieldDesriptor)
            Next

            ' DisplayName is what GetNameChildMergCode puts into the merge code through
            ' lstFields.Text.
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try
    End Sub

    Public Sub PopulateContactFields()
        Dim contactFieldDesriptor As ContactFieldDescriptor

        '*****************************************************
        '* STEP 1: 15/12/2009
        '* SOURCE: Act.Framework.MutableEntities.MutableEntityManager
        '*******************************************************
        Try
            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            ' An empty array skips the loop and leaves an empty list, so GetNameChildMergCode then
            ' returns String.Empty.
            Dim fields = Me.HostFramework.Contacts.GetFieldDescriptors
            For i = 0 To fields.Length - 1
                contactFieldDesriptor = fields(i)
                Me.lstFields.Items.Add(contactFieldDesriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try
    End Sub

    ''' <summary>
    ''' sEntityname arrives uppercased from PopulateFieldList. If it is Nothing, nothing is loaded
    ''' and the member names stay as they were.
    ''' </summary>
    Public Sub PopulateCustomFields(ByVal sEntityname As String)
        '*****************************************************
        '* STEP 1: 15/12/2009
        '* DETAILS: Note that unhandled Custom Entities will throw a null index error
        '*******************************************************
        Try
            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            If Not sEntityname Is Nothing Then
                Dim descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

                ' The first lookup uses the name exactly as passed.
                descriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, sEntityname)

                If descriptor Is Nothing Then
                    ' The fallback uppercases the name and strips the "CUSTOM " prefix. For
                    ' example, "CUSTOM PROJECTS" is looked up again as "PROJECTS"; a name without
                    ' the prefix is looked up unchanged.
                    descriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, sEntityname.ToUpper.Replace("CUSTOM ", ""))

                End If
                ' If neither lookup finds a descriptor, no fields are added, but the member names
                ' below are still set.
                If Not descriptor Is Nothing Then

                    Dim entityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                    ' The sub-entity manager is typed to the project's own custom sub-entity class
                    ' and built from the descriptor just found.
                    entityManager = Me.HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(descriptor)
                    If Not entityManager Is Nothing Then
                        Dim CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                        ' Only custom-entity field descriptors are listed, added one by one like
                        ' the built-in entities.
                        Dim fields = entityManager.GetCustomEntityFieldDescriptors

                        For i = 0 To fields.Length - 1
                            CustomFieldDescriptor = fields(i)
                            Me.lstFields.Items.Add(CustomFieldDescriptor)
                        Next
                    End If
                End If

                lstFields.DisplayMember = "DisplayName"
                lstFields.ValueMember = "Value"
            End If
        Catch ex As System.Exception

            LogError.Write(ex, "frmIntelliFind:Populate_CustomFields")
        End Try
    End Sub

    Public Sub PopulateDocumentsFields()
        '*****************************************************
        '* STEP 1: 12/12/2009
        '* SOURCE: Gallanex.Common.Classes.Documents
        '*******************************************************

        Try


            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            '*****************************************************
            '* STEP 1: 08/12/2009
            '* SOURCE: Gallanex.Common.Classes.Documents
            '*******************************************************
            Me.lstFields.DataSource = Gallanex.Common.Classes.Documents.GetDocumentMergeFields(Me.HostFramework, False)

            ' Bound document data shows its Name property, unlike the descriptor lists, which show
            ' DisplayName. Changing either member name changes the text that goes into the merge
            ' code.
            With Me.lstFields
                .DisplayMember = "Name"
                .ValueMember = "Value"
            End With

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try
    End Sub
    Public Sub PopulateGroupFields()
        '*****************************************************
        '* STEP 1: 12/12/2009
        '* SOURCE: Act.Framework.MutableEntities.MutableEntityManager
        '*******************************************************
        Try
            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            '*****************************************************
            '* STEP 2: 12/12/2009
            '* SOURCE:  Act.Framework.Groups.GroupCollection
            '*******************************************************
            Dim fields = Me.HostFramework.Groups.GetFieldDescriptors

            ' Group fields follow the same pattern: one descriptor per list item, shown by
            ' DisplayName.
            Dim groupFieldDesriptor As GroupFieldDescriptor
            For i = 0 To fields.Length - 1
                groupFieldDesriptor = fields(i)
                Me.lstFields.Items.Add(groupFieldDesriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try
    End Sub

    Public Sub PopulateHistoryFields()
        '*****************************************************
        '* STEP 1: 29/12/2009
        '* SOURCE: Act.Framework.Histories.HistoryFieldCollection
        '*******************************************************
        Try
            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            ' If the framework call fails, the catch logs it and the list stays empty, because it
            ' was cleared before this method was called.
            Dim fields = Me.HostFramework.Histories.GetFieldDescriptors()

            Dim historyFieldDesriptor As HistoryFieldDescriptor
            For i = 0 To fields.Length - 1
                historyFieldDesriptor = fields(i)
                Me.lstFields.Items.Add(historyFieldDesriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try
    End Sub

    Public Sub PopulateNoteFields()
        '*****************************************************
        '* STEP 1: 12/12/2009
        '* SOURCE: Act.Framework.Notes
        '*******************************************************
        Try
            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            ' Note fields follow the same pattern as the other built-in entities, with one
            ' descriptor per list item.
            Dim fields = Me.HostFramework.Notes.GetFieldDescriptors()
            Dim noteFieldDesriptor As NoteFieldDescriptor

            For i = 0 To fields.Length - 1
                noteFieldDesriptor = fields(i)
                Me.lstFields.Items.Add(noteFieldDesriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try
    End Sub

    Public Sub PopulateOpportunityFields()
        '*****************************************************
        '* STEP 1: 15/12/2009
        '* SOURCE: Act.Framework.MutableEntities.MutableEntityManager
        '*******************************************************
        Try
            '*****************************************************
            '* STEP 1: 29/12/2009
            '* DETAILS: Must clear DataSource first if we are not using arrays as it causes error if
            '*          fields are added if FileCount = 0 e.g from FieldCollection array etc..
            '* SOURCE: Act.Framework.ACTDefinitions.EntityFieldCollectionBase
            '*******************************************************
            Me.lstFields.DataSource = Nothing

            Dim fields = Me.HostFramework.Opportunities.GetFieldDescriptors

            ' Opportunity descriptors are held as MutableEntityFieldDescriptor, the general base
            ' type, not an opportunity-specific descriptor.
            Dim opportunityFieldDesriptor As MutableEntityFieldDescriptor
            For i = 0 To fields.Length - 1
                opportunityFieldDesriptor = fields(i)
                Me.lstFields.Items.Add(opportunityFieldDesriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")
        End Try

    End Sub

    Public Sub PopulateOpportunityProductFields()
        Dim productFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            ' DataSource is reset here too, because this method can also be reached through
            ' PopulateFieldList after documents were bound.
            Me.lstFields.DataSource = Nothing

            ' Opportunity-product fields come from the product manager's mutable-entity
            ' descriptors, not from a separate opportunity-product collection.
            Dim fields = Me.HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors

            For i = 0 To fields.Length - 1
                productFieldDescriptor = fields(i)
                ' Each element is assigned through a CustomEntityFieldDescriptor variable. If an
                ' element is not of that type, the assignment throws and the catch logs the error.
                Me.lstFields.Items.Add(productFieldDescriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As System.Exception
            LogError.Write(ex, "frmIntelliFind:PopulateOpportunityProductFields")
        End Try

    End Sub

    Private Sub lstFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        ' Sets an OK result so the code that opened the dialog knows a field was chosen and can
        ' read GetNameChildMergCode. Closing without a double-click leaves the result at whatever
        ' the form's other controls set.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
