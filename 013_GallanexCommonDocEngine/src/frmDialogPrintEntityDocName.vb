' Lets a user pick an entity table and one of its fields, and turns the pair into a merge code
' such as <<Contact Last Name>>. The constructor stores the framework and calls LoadPreferences,
' which fills the table list. Setting that list's selected index raises SelectedIndexChanged, so
' RefreshList and PopulateFieldList run and fill the field list from the framework's descriptors
' for that table. Double-clicking a field closes the dialog with OK, after which the caller reads
' GetNameChildMergCode. Each populate step logs and swallows its own exceptions, so a failure
' leaves a list partly filled instead of ending the dialog.
Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Entities
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Notes
Imports Act.Framework.Histories
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.FolderWatcher

Imports Gallanex.Common.Classes.ACTData
Partial Public Class frmDialogPrintEntityDocName
    Inherits CustomControls.FormGallanex
    Dim HostTableName As ACTTableName
    ''' <summary>
    ''' Holds the text of the selected table. It is set to "CONTACT" at load, and RefreshList later
    ''' replaces it with the list item's own casing, for example "Company".
    ''' </summary>
    Dim Entityname As String
    Dim NameChildMergCode As String
    Dim HostFramework As ActFramework

    Public ReadOnly Property GetNameChildMergCode() As String
        Get
            ' Both lists need a selection. A ListBox's Text is the shown text of its selected
            ' item, so for the field list this is the descriptor's DisplayName, or Name for
            ' document fields. For example, table Contact and field Last Name give <<Contact Last
            ' Name>>, and an empty selection in either list gives an empty string.
            If Me.lstTables.Text <> String.Empty And Me.lstFields.Text <> String.Empty Then
                Return "<<" & Me.lstTables.Text & " " & Me.lstFields.Text & ">>"
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Sub New(ByVal HostFramework As ActFramework, ByVal NameChildMergCode As String, ByVal HostTableName As Classes.ACTData.ACTTableName)
        InitializeComponent()
        ' HostFramework must be assigned before LoadPreferences runs, because selecting the
        ' default table queries it for field descriptors straight away.
        Me.HostFramework = HostFramework
        Me.NameChildMergCode = NameChildMergCode
        Me.HostTableName = HostTableName
        LoadPreferences()
    End Sub

    Private Sub LoadPreferences()
        Entityname = "CONTACT"
        ' Fills the table list and selects one entry, which also fills the field list through
        ' lstTables_SelectedIndexChanged.
        Me.PopulateTableList(False, Entityname)
        Dim GroupWise As TemplateFoldersNames
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the help page with the shell's default handler for web addresses.
        System.Diagnostics.Process.Start("https://www.vendor.example/Support/document_name_optionsns.htm")
    End Sub


    Private Sub GridEXEntities_SelectionChanged(sender As Object, e As EventArgs)
        ' Does the same refresh as a table change, so the field list follows the current table
        ' selection.
        RefreshList()
    End Sub

    Private Sub lstTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTables.SelectedIndexChanged
        RefreshList()
    End Sub

    Private Sub RefreshList()
        Try
            ' SelectedIndex is -1 when nothing is selected. Skipping that case keeps
            ' PopulateFieldList from reading a SelectedItem of Nothing.
            If Not lstTables.SelectedIndex = -1 Then
                Entityname = CStr(lstTables.SelectedItem)
                PopulateFieldList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub


    ''' <summary>
    '''   Populate the Entity list
    ''' </summary>
    Public Sub PopulateTableList(lShowCustom As Boolean, defaultEntity As String)
        Try
            lstTables.Items.Clear()
            lstTables.Items.Add("Contact")
            lstTables.Items.Add("Company")
            lstTables.Items.Add("Group")
            lstTables.Items.Add("Opportunity")
            Dim iIndex = 0
            ' Maps the upper-cased name to a position among the four items just added. A name not
            ' listed here leaves iIndex at 0, the first item.
            Select Case defaultEntity.ToUpper
                Case "CONTACT"
                    iIndex = 1
                Case "COMPANY"
                    iIndex = 0
                Case "GROUP"
                    iIndex = 2
                Case "OPPORTUNITY"
                    iIndex = 3
            End Select
            ' Assigning SelectedIndex raises SelectedIndexChanged, and that event is what fills
            ' the field list for the chosen table.
            lstTables.SelectedIndex = iIndex
        Catch ex As Exception
            LogError.Write(ex, "PopulateTableList")
        End Try
    End Sub

    ''' <summary>
    '''   Populate the Field list based upon the EntityList
    ''' </summary>
    Private Sub PopulateFieldList()
        Try
            ' DataSource is cleared first because a bound ListBox rejects changes to its Items
            ' collection. PopulateDocumentsFields binds a source, so this reset must come before
            ' Items.Clear on any later switch.
            Me.lstFields.DataSource = Nothing
            Me.lstFields.Items.Clear()

            ' Matching is on the upper-cased item text, so "Contact" and "CONTACT" take the same
            ' branch. Any name without its own case is looked up as a custom sub-entity.
            Select Case lstTables.SelectedItem.ToString.ToUpper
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
                Case "PRODUCT_SERVICE".ToUpper, "OPPORTUNITY PRODUCT".ToUpper
                    PopulateOpportunityProductFields()
                Case Else
                    PopulateCustomFields(lstTables.SelectedItem.ToString.ToUpper())
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try
    End Sub


    ''' <summary>
    '''   Populate the Activity fields
    ''' </summary>
    Public Sub PopulateActivityFields()
        Dim oAF As Act.Framework.Activities.ActivityFieldDescriptor
        Dim aDF As DBFieldDescriptor()

        Try
            Me.lstFields.DataSource = Nothing
            aDF = HostFramework.Activities.GetFieldDescriptors()
            ' Each descriptor object is added as an item, not just its name. For Each converts
            ' each element to the loop variable's type, and a conversion error lands in the Catch
            ' with the earlier fields kept.
            For Each oAF In aDF
                Me.lstFields.Items.Add(oAF)
            Next

            ' DisplayMember makes the list show each descriptor's DisplayName, which is the text
            ' GetNameChildMergCode later reads through lstFields.Text.
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try
    End Sub



    ''' <summary>
    '''   Populate the Association fields
    ''' </summary>
    Public Sub PopulateAssociationFields()
        Try
            ' Adds no items, so after PopulateFieldList clears the list it stays empty, and
            ' GetNameChildMergCode returns an empty string for this table.
            Me.lstFields.DataSource = Nothing
            Me.lstFields.DisplayMember = "Name"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_AssociationFields")
        End Try
    End Sub




    ''' <summary>
    '''   Populate the Company fields
    ''' </summary>
    Public Sub PopulateCompanyFields()
        Dim oCF As CompanyFieldDescriptor
        Dim aDF As DBFieldDescriptor()

        Try
            Me.lstFields.DataSource = Nothing
            aDF = HostFramework.Companies.GetFieldDescriptors()
            ' Fills the list from the company descriptors, in the same way as the activity fields.
            For Each oCF In aDF
                Me.lstFields.Items.Add(oCF)
            Next

            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try
    End Sub

    ''' <summary>
    '''   Populate the Contact Fields
    ''' </summary>
    Public Sub PopulateContactFields()
        Dim oCF As ContactFieldDescriptor
        Dim aDF As DBFieldDescriptor()

        Try
            Me.lstFields.DataSource = Nothing
            aDF = HostFramework.Contacts.GetFieldDescriptors()
            ' Each contact descriptor is shown by its DisplayName, so the merge code uses the
            ' label the user sees rather than a column name.
            For Each oCF In aDF
                Me.lstFields.Items.Add(oCF)
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try
    End Sub


    ''' <summary>
    '''   Populate the Custom Subentity Fields
    ''' </summary>
    Public Sub PopulateCustomFields(sEntityname As String)
        Dim oCED As Act.Framework.CustomEntities.CustomEntityDescriptor
        Dim oCEFD As CustomEntityFieldDescriptor

        Try
            Me.lstFields.DataSource = Nothing
            If sEntityname IsNot Nothing Then

                ' The name is tried as given first, then upper-cased with "CUSTOM " removed. For
                ' example, "CUSTOM PROJECTS" is retried as "PROJECTS".
                oCED = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityname)

                If oCED Is Nothing Then
                    oCED = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityname.ToUpper.Replace("CUSTOM ", ""))
                End If
                If oCED IsNot Nothing Then
                    ' The sub-entity manager supplies the field descriptors. If either lookup
                    ' returns Nothing, the list stays empty, but the display members are still
                    ' set.
                    Dim oCEDM As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oCED)
                    If oCEDM IsNot Nothing Then
                        Dim aDF As CustomEntityFieldDescriptor() = oCEDM.GetCustomEntityFieldDescriptors
                        For Each oCEFD In aDF
                            Me.lstFields.Items.Add(oCEFD)
                        Next
                    End If
                End If
                Me.lstFields.DisplayMember = "DisplayName"
                Me.lstFields.ValueMember = "Value"
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CustomFields")
        End Try
    End Sub


    ''' <summary>
    '''   Populate the Document fields
    ''' </summary>
    Public Sub PopulateDocumentsFields()
        Try
            Me.lstFields.DataSource = Nothing
            ' Binds the list to the returned fields instead of adding items, showing their Name.
            ' This binding is why every other populate method clears DataSource before touching
            ' Items.
            Me.lstFields.DataSource = Classes.Documents.GetDocumentMergeFields(HostFramework, False)
            Me.lstFields.DisplayMember = "Name"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try
    End Sub


    ''' <summary>
    '''   Populate the Group fields
    ''' </summary>
    Public Sub PopulateGroupFields()
        Dim oGF As GroupFieldDescriptor
        Dim aDF As DBFieldDescriptor()
        Try
            Me.lstFields.DataSource = Nothing
            aDF = HostFramework.Groups.GetFieldDescriptors()
            ' Group descriptors are added one by one, and a failure part way through keeps the
            ' groups already added.
            For Each oGF In aDF
                Me.lstFields.Items.Add(oGF)
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try
    End Sub
    ''' <summary>
    '''   Populate the History fields
    ''' </summary>
    Public Sub PopulateHistoryFields()
        Dim oHF As HistoryFieldDescriptor
        Dim aDF As DBFieldDescriptor()

        Try
            Me.lstFields.DataSource = Nothing
            aDF = HostFramework.Histories.GetFieldDescriptors()
            ' History descriptors fill the list the same way, and a lookup error is logged rather
            ' than raised to the caller.
            For Each oHF In aDF
                Me.lstFields.Items.Add(oHF)
            Next

            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try
    End Sub

    ''' <summary>
    '''   Populate the Note fields
    ''' </summary>
    Public Sub PopulateNoteFields()
        Dim oNF As NoteFieldDescriptor
        Dim aDF As DBFieldDescriptor()

        Try
            Me.lstFields.DataSource = Nothing
            aDF = HostFramework.Notes.GetFieldDescriptors()
            ' Note descriptors are added as whole objects, so the value kept in the list is the
            ' descriptor itself.
            For Each oNF In aDF
                Me.lstFields.Items.Add(oNF)
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try
    End Sub

    ''' <summary>
    '''   Populate the Opportunity fields
    ''' </summary>
    Public Sub PopulateOpportunityFields()
        Dim oOF As MutableEntities.MutableEntityFieldDescriptor
        Dim aDF As DBFieldDescriptor()

        Try
            Me.lstFields.DataSource = Nothing
            aDF = HostFramework.Opportunities.GetFieldDescriptors()
            ' Opportunity descriptors are read through the mutable-entity descriptor type.
            For Each oOF In aDF
                Me.lstFields.Items.Add(oOF)
            Next


            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")
        End Try
    End Sub

    ''' <summary>
    '''   Populate the OpportunityProduct fields
    ''' </summary>
    Public Sub PopulateOpportunityProductFields()
        Dim oPF As CustomEntityFieldDescriptor
        Dim aDF As MutableEntities.MutableEntityFieldDescriptor()

        Try
            Me.lstFields.DataSource = Nothing
            ' These descriptors come from the opportunity product manager rather than from an
            ' entity's GetFieldDescriptors like the other tables.
            aDF = HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors()
            For Each oPF In aDF
                Me.lstFields.Items.Add(oPF)
            Next

            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:PopulateOpportunityProductFields")
        End Try
    End Sub

    Private Sub lstFields_DoubleClick(sender As Object, e As EventArgs) Handles lstFields.DoubleClick
        ' Closes with OK whatever lies under the pointer. The caller gets the currently selected
        ' field through GetNameChildMergCode, or an empty string if no field is selected.
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
