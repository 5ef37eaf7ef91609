' Lets a user build a Visual Basic formula in a rich-text editor from field placeholders, operator
' buttons and canned snippets, then compile-check it and save it. The constructor fills the result
' and override combos for the given table type, loads the available views and fills the table
' list. Selecting a table fills the field list through RefreshList and PopulateFieldList. Those
' two methods rewrite ACTDatabasesTypes and Entityname, and AddField and the ResultsFieldText
' setter later branch on them. Picked fields go in at the caret as "[name]" placeholders. Test
' turns them into string literals before compiling through CompilerDynamicVB, while Save
' validates, may prepend "Return " and closes with OK.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text

Imports Act.Framework
Imports Act.Framework.AddIns.Forms

Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.ACTDatabase
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities.ListDictionaryX
Imports Gallanex.Common.Utilities.string
Imports Gallanex.Common.Utilities.validate
Imports Gallanex.Common.Utilities.date
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.systemInfo

Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.Classes.GroupContacts
Imports Gallanex.Common.Classes.DataScrub
Imports Gallanex.Common.Classes.Opportunities
Imports Gallanex.Common.Classes.CustomSubEntity

Imports Act.Framework.TableSchema

Imports Gallanex.Common.Classes

Imports System.Linq
Imports Gallanex.Common.Classes.Mapping.Scripts

Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Utils

Imports DevExpress.XtraRichEdit.Services


''' <summary>
''' This dialog edits one calculated-field formula. Callers set its properties before showing it and
''' read them back after an OK result.
''' </summary>
Public Class frmMathFunctionEdit
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' This framework object is used for every field-descriptor lookup, for the custom-entity
    ''' managers and the product-service query, and it is passed to CompilerDynamicVB when the Test
    ''' button compiles.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' This is stored only so that uiBtnTest_Click can hand it to CompilerDynamicVB. No other code
    ''' here reads it.
    ''' </summary>
    Private HostApplication As Object
    ''' <summary>
    ''' This holds the table family the dialog is working on. It starts as the constructor argument
    ''' and PopulateFieldList reassigns it on every table selection. AddField picks its descriptor
    ''' cast and name prefix from it, and the ResultsFieldText setter picks its lookup from it.
    ''' </summary>
    Private ACTDatabasesTypes As ACTTableName
    ''' <summary>
    ''' This starts as the constructor's entity name, which the constructor and
    ''' PopulateResultsWithCustomFields use to find custom fields. It is then overwritten with the
    ''' selected table entry's text.
    ''' </summary>
    Private Entityname As String
    ''' <summary>
    ''' The constructor calls LoadModulesDataSet on this object once to get the views that feed the
    ''' custom entries of the table list.
    ''' </summary>
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private ShowCustom As Boolean = True
    ''' <summary>
    ''' This starts as an empty table. The constructor replaces it with the LoadModulesDataSet
    ''' result, and PopulateTableList reads that result's rows.
    ''' </summary>
    Private AvailViewsDataTable As Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable = New Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable

#Region "Public Properties"

    Public Property Dynamic() As Boolean
        Get
            ' This always reports True, and the setter discards its value.
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Public Property FormulaText() As String
        Get
            ' The editor content is saved into an in-memory stream and decoded back into a String.
            ' Only the plain text is returned, so any character formatting in the editor is
            ' dropped.
            Dim ds As New MemoryStream
            ' The document is saved as plain text and read back with the editor's own plain-text
            ' export encoding, so both sides use the same encoding.
            SyntaxEditorControl1.SaveDocument(ds, DevExpress.XtraRichEdit.DocumentFormat.PlainText)
            ' SaveDocument leaves the stream position at its end. Without rewinding to 0,
            ' ReadToEnd would start at the end and return an empty string.
            ds.Position = 0
            Dim sr As New StreamReader(ds, SyntaxEditorControl1.Options.Export.PlainText.Encoding)
            Return sr.ReadToEnd
        End Get
        Set(ByVal value As String)
            ' The text goes through a temporary ".vb" file because the editor is loaded with
            ' LoadDocument. If the file was not written, the editor keeps its previous content.
            ' The file is deleted straight after loading.
            Dim sTempFile As String = System.IO.Path.GetTempPath & System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName) & ".vb"
            SaveTextToFile(value, sTempFile)
            If File.Exists(sTempFile) Then
                SyntaxEditorControl1.LoadDocument(sTempFile, DevExpress.XtraRichEdit.DocumentFormat.PlainText)
                System.IO.File.Delete(sTempFile)
            End If
        End Set
    End Property

    Public Property NameText() As String
        Get
            Return txtName.Text
        End Get
        Set(ByVal value As String)
            txtName.Text = value
        End Set
    End Property

    Public Property isActive() As String
        Get
            ' Flags travel as the strings "TRUE" or "FALSE". The setter is case-insensitive; any
            ' other text, such as "1" or "yes", unchecks the box, and a Nothing value throws on
            ' ToUpper.
            Return chkActive.Checked.ToString.ToUpper
        End Get
        Set(ByVal value As String)
            If value.ToUpper = "TRUE" Then
                chkActive.Checked = True
            Else
                chkActive.Checked = False
            End If
        End Set
    End Property

    Public Property isRunonStartup() As String
        Get
            Return chkRunonStartup.Checked.ToString.ToUpper
        End Get
        Set(ByVal value As String)
            If value.ToUpper = "TRUE" Then
                chkRunonStartup.Checked = True
            Else
                chkRunonStartup.Checked = False
            End If
        End Set
    End Property

    Public Property isActiveFieldChanged() As String
        Get
            Return chkActiveFieldChanged.Checked.ToString.ToUpper
        End Get
        Set(ByVal value As String)
            If value.ToUpper = "TRUE" Then
                chkActiveFieldChanged.Checked = True
            Else
                chkActiveFieldChanged.Checked = False
            End If
        End Set
    End Property

    Public Property isActiveFormClose() As String
        Get
            Return chkActiveFormClose.Checked.ToString.ToUpper
        End Get
        Set(ByVal value As String)
            If value.ToUpper = "TRUE" Then
                chkActiveFormClose.Checked = True
            Else
                chkActiveFormClose.Checked = False
            End If
        End Set
    End Property

    Public Property isActiveFormOpen() As String
        Get
            Return chkActiveFormOpen.Checked.ToString.ToUpper
        End Get
        Set(ByVal value As String)
            If value.ToUpper = "TRUE" Then
                chkActiveFormOpen.Checked = True
            Else
                chkActiveFormOpen.Checked = False
            End If
        End Set
    End Property

    Public Property OrderID() As Integer
        Get
            Return Convert.ToInt32(spnOrder.Value)
        End Get
        Set(ByVal value As Integer)
            ' spnOrder accepts 0 to 1000. An out-of-range value such as 1500 throws, the exception
            ' is swallowed, and the previous order stays.
            Try
                spnOrder.Value = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public Property ResultsFieldText() As String
        Get
            ' The getter returns the combo's displayed text without brackets, for example "Total
            ' Due". The setter expects "[Total Due]" and throws on text with no brackets, so a
            ' caller that stores the getter's value must add the brackets before setting it again.
            Return cboContactFields.Text
        End Get
        Set(ByVal value As String)
            ' The selection is reset to the first item first. A name that resolves to no
            ' descriptor therefore leaves the first entry selected instead of whatever was chosen
            ' before.
            If cboContactFields.Items.Count > 0 Then cboContactFields.SelectedIndex = 0
            ' Each branch strips the brackets and resolves the name with the lookup for the
            ' current type. ACTDatabasesTypes is whatever PopulateFieldList last set, which can
            ' differ from the type passed to the constructor once the user has clicked another
            ' table.
            Select Case ACTDatabasesTypes
                Case ACTTableName.Contact
                    ' The value must hold "[name]". The text between the first "[" and the first
                    ' "]" is kept, so "[Total Due]" becomes "Total Due". Without a "[" or "]",
                    ' Substring gets a negative length and throws, and this setter does not catch
                    ' it.
                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim sField As Act.Framework.Contacts.ContactFieldDescriptor
                    sField = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
                    If sField IsNot Nothing Then
                        cboContactFields.SelectedItem = sField
                    End If
                Case ACTTableName.Companies
                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim sField As Act.Framework.Companies.CompanyFieldDescriptor
                    sField = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(value, HostFramework)
                    If sField IsNot Nothing Then
                        cboContactFields.SelectedItem = sField
                    End If
                Case ACTTableName.Groups
                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim sField As Act.Framework.Groups.GroupFieldDescriptor
                    sField = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(value, HostFramework)
                    If sField IsNot Nothing Then
                        cboContactFields.SelectedItem = sField
                    End If
                Case ACTTableName.Opportunites
                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim sField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
                    ' This opportunity lookup takes the framework first and the name second, the
                    ' reverse of the argument order used by the contact, company and group lookups
                    ' above.
                    sField = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, value)
                    If sField IsNot Nothing Then
                        cboContactFields.SelectedItem = sField
                    End If
                Case ACTTableName.Products
                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim sField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                    ' The name is tried first as a display name and then as an alias, both against
                    ' the opportunity-product manager.
                    sField = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName(value, HostFramework.Products.OpportunityProductManager)
                    If sField Is Nothing Then
                        sField = Gallanex.Common.Classes.Products.GetFieldDescriptorByAlias(value, HostFramework.Products.OpportunityProductManager)
                    End If
                    If sField IsNot Nothing Then
                        ' Here the descriptor found above only decides whether to select. The bare
                        ' name string itself is passed to SelectedItem, so it selects only an item
                        ' equal to that string.
                        cboContactFields.SelectedItem = value
                    End If
                Case ACTTableName.Other
                    ' Only the exact text PRODUCT_SERVICE takes the product-service path. Any
                    ' other Entityname is treated as a custom entity name.
                    If Entityname = "PRODUCT_SERVICE" Then 'Products
                        value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                        ' For PRODUCT_SERVICE the combo holds FUNCTIONCOLUMN values rather than
                        ' descriptors, so the item is selected by the bare name string.
                        cboContactFields.SelectedItem = value
                    Else
                        value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                        Dim sField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                        ' A Nothing Entityname skips the lookup and leaves the first entry
                        ' selected.
                        If Entityname IsNot Nothing Then
                            Dim sCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
                            ' The field is found in two steps: first the entity descriptor by
                            ' name, then that entity's sub-entity manager, whose fields
                            ' GetFieldDescriptorByANYString searches. Nothing at either step ends
                            ' the search and keeps the selection made at the top of the setter.
                            sCustomEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)
                            If sCustomEntityDescriptor IsNot Nothing Then
                                Dim sCustomSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                                sCustomSubEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(sCustomEntityDescriptor)
                                If sCustomSubEntityManager IsNot Nothing Then
                                    sField = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(value, sCustomSubEntityManager)
                                    If sField IsNot Nothing Then
                                        cboContactFields.SelectedItem = sField
                                    End If
                                End If
                            End If
                        End If
                    End If
            End Select
        End Set
    End Property

    Public Property OverrideFieldText() As String
        Get
            ' "(none)" is the placeholder entry and is returned as an empty string, so callers
            ' store no override field.
            If cboContactFieldsLogical.Text = "(none)" Then
                Return String.Empty
            Else
                Return cboContactFieldsLogical.Text
            End If
        End Get
        Set(ByVal value As String)
            ' An empty value skips bracket stripping. Items are matched by ToString, and when
            ' nothing matches, the current selection is left as it was.
            If value <> String.Empty Then
                value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
            End If
            Dim o As New Object
            ' For "[Phone]" the loop looks for an item whose ToString is "Phone". Exit For makes
            ' the first matching item win when two items share a name.
            For Each o In cboContactFieldsLogical.Items
                If o.ToString = value Then
                    cboContactFieldsLogical.SelectedItem = o
                    Exit For
                End If
            Next
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Entityname and ACTDatabasesTypes must be assigned before the Populate calls, because those
    ''' methods read them. AvailViewsDataTable must be loaded before PopulateTableList, because that
    ''' method reads its custom-table rows.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As ACTTableName, ByVal sEntityname As String, ByVal Preferences As Preferences_Impact, ByVal lShowCustom As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ShowCustom = lShowCustom
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Entityname = sEntityname
        Me.Preferences = Preferences
        ' Any failure while filling the combos or lists is logged and swallowed, so the dialog is
        ' still constructed, possibly with some lists left empty.
        Try
            ' This holds the entity name used to preselect the table list. It stays "CONTACT" for
            ' any table type not handled below.
            Dim sTableLogic As String = "CONTACT"
            ' Only the Contact, Companies, Groups, Opportunites and Other types fill the result
            ' and override combos here. Any other type skips this step and keeps the default
            ' "CONTACT" preselection.
            Select Case Me.ACTDatabasesTypes
                Case ACTTableName.Contact
                    PopulateResultsWithContactFields()
                    PopulateOverRideWithContactFields()
                    sTableLogic = "Contact"
                    ' For the built-in entities the form-closing trigger is hidden and the open
                    ' trigger is relabelled "Navigating". The Other branch keeps both as designed.
                    chkActiveFormClose.Visible = False
                    chkActiveFormOpen.Text = "Navigating"
                Case ACTTableName.Companies
                    PopulateResultsWithCompanyFields()
                    PopulateOverRideWithCompanyFields()
                    sTableLogic = "Company"
                    chkActiveFormClose.Visible = False
                    chkActiveFormOpen.Text = "Navigating"
                Case ACTTableName.Groups
                    PopulateResultsWithGroupFields()
                    PopulateOverRideWithGroupFields()
                    sTableLogic = "Group"
                    chkActiveFormClose.Visible = False
                    chkActiveFormOpen.Text = "Navigating"
                Case ACTTableName.Opportunites
                    PopulateResultsWithOpportunityFields()
                    PopulateOverRideWithOpportunityFields()
                    sTableLogic = "Opportunity"
                    chkActiveFormClose.Visible = False
                    chkActiveFormOpen.Text = "Navigating"
                Case ACTTableName.Other
                    If Entityname = "PRODUCT_SERVICE" Then 'Products
                        PopulateResultsWithProductService()
                        PopulateOverRideWithProductService()
                        ' PRODUCT_SERVICE preselects the "Opportunity Product" table entry, which
                        ' PopulateFieldList maps to the Products type.
                        sTableLogic = "Opportunity Product"
                    Else
                        PopulateResultsWithCustomFields()
                        PopulateOverRideWithCustomFields()
                        ' A custom entity preselects the table entry whose text equals its name,
                        ' ignoring case. That entry exists only when lShowCustom is True and the
                        ' view's row is flagged as a custom table.
                        sTableLogic = sEntityname
                    End If

            End Select
            AvailViewsDataTable = Preferences.LoadModulesDataSet(Me.HostFramework)
            ' The selection made inside PopulateTableList fires RefreshList. After this call,
            ' Entityname holds the selected entry's text and ACTDatabasesTypes holds the type
            ' PopulateFieldList chose; for PRODUCT_SERVICE they become "Opportunity Product" and
            ' Products.
            PopulateTableList(lShowCustom, sTableLogic)
            ' The highlight service is registered in its own Try, so a failure here is logged
            ' under its own tag and the combos and lists filled above stay as they are.
            Try
                ' Add the Service for handling the SyntaxHighlight feature.
                SyntaxEditorControl1.AddService(GetType(ISyntaxHighlightService), New SyntaxHighlightService(SyntaxEditorControl1))
            Catch ex As Exception
                LogError.Write(ex, "SyntaxEditorControl1.AddService")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "frmMathFunctionEdit:New")
        End Try
    End Sub

    ''' <summary>
    ''' This runs when the editor sets up its document. It applies the code-editor look, which is a
    ''' monospaced font, a wide page, numbered lines and four-space tab stops.
    ''' </summary>
    Private Sub SyntaxEditorControl1_InitializeDocument(sender As Object, e As EventArgs) Handles SyntaxEditorControl1.InitializeDocument
        Dim document As Document = SyntaxEditorControl1.Document
        ' BeginUpdate is paired with EndUpdate in Finally, so the document resumes updating even
        ' if a property assignment throws.
        document.BeginUpdate()
        Try
            document.DefaultCharacterProperties.FontName = "Courier New"
            document.DefaultCharacterProperties.FontSize = 10
            ' A 100-inch page width keeps long code lines from wrapping in the draft view.
            document.Sections(0).Page.Width = Units.InchesToDocumentsF(100)
            ' Every line gets a number because CountBy is 1, and numbering starts again at each
            ' new section.
            document.Sections(0).LineNumbering.CountBy = 1
            document.Sections(0).LineNumbering.RestartType = LineNumberingRestart.NewSection
            ' Create custom tab stops and replace Rich Edit's default tabs.          
            Dim spaceWidth As SizeF = SyntaxEditorControl1.MeasureSingleLineString(" " & " " & " " & " ", document.DefaultCharacterProperties)

            ' The width of four spaces in the default font is the tab unit, and stops are placed
            ' at 1 to 30 times it. If four spaces measure 24 units, the stops sit at 24, 48 and so
            ' on up to 720. Only the first paragraph receives this tab set.
            Dim tabs = document.Paragraphs(0).BeginUpdateTabs(True)
            Try
                For i As Integer = 1 To 30
                    Dim tab As New TabInfo()
                    tab.Position = i * spaceWidth.Width
                    tabs.Add(tab)
                Next i
            Finally
                ' EndUpdateTabs runs in Finally, so the tab collection opened by BeginUpdateTabs
                ' is always closed, even if adding a stop throws part way through.
                document.Paragraphs(0).EndUpdateTabs(tabs)
            End Try
        Finally
            document.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' This rebuilds the field list in the same way as lstTables_SelectedIndexChanged.
    ''' </summary>
    Private Sub GridEXEntities_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshList()
    End Sub

    Private Sub RefreshList()
        Try
            ' A SelectedIndex of -1 means no table is chosen, and SelectedItem would then be
            ' Nothing for the assignment below.
            If lstTables.SelectedIndex <> -1 Then
                ' Browsing the table list overwrites Entityname. AddField builds the "CUST_"
                ' prefix from it, and the ResultsFieldText setter looks up custom fields with it,
                ' so both follow the last table the user clicked rather than the entity passed to
                ' the constructor.
                Entityname = lstTables.SelectedItem
                PopulateFieldList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub

    Private Sub PopulateFieldList()
        Try
            ' DataSource is cleared before Items is touched. Windows Forms throws if Items is
            ' modified while a DataSource is bound, and PopulateDocumentsFields leaves one bound.
            lstFields.DataSource = Nothing
            lstFields.Items.Clear()
            ' This step also switches ACTDatabasesTypes, which AddField and the ResultsFieldText
            ' setter branch on. The field list, the insert format and the result-field lookup must
            ' stay in step. Any name not matched here is treated as a custom entity.
            Dim sEntityName As String = lstTables.SelectedItem.ToString.ToUpper
            ' Both sides are upper-cased, so the match ignores case. "PRODUCT_SERVICE" and
            ' "Opportunity Product" both lead to the opportunity-product fields.
            If sEntityName = "Activity".ToUpper Then
                PopulateActivityFields()
                ACTDatabasesTypes = ACTTableName.Activities
            ElseIf sEntityName = "Association".ToUpper Then
                PopulateAssociationFields()
                ACTDatabasesTypes = ACTTableName.Association
            ElseIf sEntityName = "Contact".ToUpper Then
                PopulateContactFields()
                ACTDatabasesTypes = ACTTableName.Contact
            ElseIf sEntityName = "Company".ToUpper Then
                PopulateCompanyFields()
                ACTDatabasesTypes = ACTTableName.Companies
            ElseIf sEntityName = "Document".ToUpper Then
                PopulateDocumentsFields()
                ACTDatabasesTypes = ACTTableName.Documents
            ElseIf sEntityName = "Group".ToUpper Then
                PopulateGroupFields()
                ACTDatabasesTypes = ACTTableName.Groups
            ElseIf sEntityName = "History".ToUpper Then
                PopulateHistoryFields()
                ACTDatabasesTypes = ACTTableName.Histories
            ElseIf sEntityName = "Note".ToUpper Then
                PopulateNoteFields()
                ACTDatabasesTypes = ACTTableName.Notes
            ElseIf sEntityName = "Opportunity".ToUpper Then
                PopulateOpportunityFields()
                ACTDatabasesTypes = ACTTableName.Opportunites
            ElseIf sEntityName = "PRODUCT_SERVICE".ToUpper OrElse sEntityName = "OPPORTUNITY PRODUCT".ToUpper Then
                PopulateOpportunityProductFields()
                ACTDatabasesTypes = ACTTableName.Products
            Else
                ' A custom table listed as "Projects" reaches PopulateCustomFields as "PROJECTS",
                ' and ACTDatabasesTypes becomes Other, so AddField then uses the "CUST_" prefix.
                PopulateCustomFields(lstTables.SelectedItem.ToString.ToUpper)
                ACTDatabasesTypes = ACTTableName.Other
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try
    End Sub

    Public Sub PopulateActivityFields()
        Try
            ' None of the Populate...Fields methods clear Items. PopulateFieldList clears them
            ' before calling any of them, so a direct call appends to the entries already listed.
            lstFields.DataSource = Nothing

            Dim sCustomEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            ' Activity fields come from the custom sub-entity named TOOLKITEXTENDED_ACTV.
            ' AddField's Activities case prefixes inserted names with
            ' "CUST_TOOLKITEXTENDED_ACTV.", so the two names must change together.
            sCustomEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, "TOOLKITEXTENDED_ACTV")

            ' If that entity cannot be found, the list stays empty, but DisplayMember and
            ' ValueMember are still set below.
            If sCustomEntityManager IsNot Nothing Then
                Dim oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                ' System and bookkeeping fields are skipped by comparing upper-cased display
                ' names.
                For Each oFieldDescriptor In sCustomEntityManager.GetCustomEntityFieldDescriptors
                    Dim sDisplayName As String = oFieldDescriptor.DisplayName.ToUpper
                    ' Display names are upper-cased on both sides, so the match ignores case. The
                    ' twelve system names below are skipped, and every other field is added as its
                    ' descriptor object.
                    If sDisplayName = "Record Creator".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "Last Edited By".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "Record Manager".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "Edit Date".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "Create Date".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "Completed".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "ChildEntityID".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "ColorInList".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "PositionInList".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "ChildEntityName".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "ParentEntityID".ToUpper Then
                        Continue For
                    ElseIf sDisplayName = "ParentEntityName".ToUpper Then
                        Continue For
                    Else
                        lstFields.Items.Add(oFieldDescriptor)
                    End If
                Next
            End If

            ' Each row shows the descriptor's DisplayName, but the item stays the descriptor
            ' object. AddField relies on this when it casts SelectedItem back to a field
            ' descriptor.
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try
    End Sub

    Public Sub PopulateAssociationFields()
        Try
            lstFields.DataSource = Nothing

            lstFields.DisplayMember = "Name"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_AssociationFields")
        End Try
    End Sub

    Public Sub PopulateCompanyFields()
        Try
            lstFields.DataSource = Nothing

            Dim oFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
            ' Company descriptors are added as objects. AddField's Companies case casts
            ' SelectedItem to CompanyFieldDescriptor, so this list and that cast must use the same
            ' type.
            For Each oFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                lstFields.Items.Add(oFieldDescriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try
    End Sub

    Public Sub PopulateContactFields()
        Try
            lstFields.DataSource = Nothing

            Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            For Each oFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                lstFields.Items.Add(oFieldDescriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try
    End Sub


    Public Sub PopulateCustomFields(ByVal sEntityname As String)
        Try
            lstFields.DataSource = Nothing

            ' A Nothing name adds no fields and leaves DisplayMember and ValueMember as they were.
            If sEntityname IsNot Nothing Then

                Dim sCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
                ' PopulateFieldList passes the upper-cased entry text. A table shown as "Custom
                ' Projects" is therefore looked up first as "CUSTOM PROJECTS" and then, after the
                ' fallback below, as "PROJECTS".
                sCustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityname)
                If sCustomEntityDescriptor Is Nothing Then
                    ' As a fallback, the name is upper-cased and its "CUSTOM " prefix is removed
                    ' before a second lookup.
                    sCustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityname.ToUpper.Replace("CUSTOM ", ""))
                End If

                If sCustomEntityDescriptor IsNot Nothing Then
                    Dim sCustomSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                    sCustomSubEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(sCustomEntityDescriptor)


                    If sCustomSubEntityManager IsNot Nothing Then
                        Dim oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                        For Each oFieldDescriptor In sCustomSubEntityManager.GetCustomEntityFieldDescriptors
                            lstFields.Items.Add(oFieldDescriptor)
                        Next
                    End If

                End If

                lstFields.DisplayMember = "DisplayName"
                lstFields.ValueMember = "Value"
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CustomFields")
        End Try
    End Sub

    Public Sub PopulateDocumentsFields()
        Try
            lstFields.DataSource = Nothing

            ' This list is bound through DataSource, unlike the others, which add to Items.
            lstFields.DataSource = Gallanex.Common.Classes.Documents.GetDocumentMergeFields(HostFramework, False)

            ' Merge fields are shown through their Name property rather than DisplayName.
            lstFields.DisplayMember = "Name"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try
    End Sub

    Public Sub PopulateGroupFields()
        Try
            lstFields.DataSource = Nothing

            Dim oFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
            For Each oFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                lstFields.Items.Add(oFieldDescriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try
    End Sub

    Public Sub PopulateHistoryFields()
        Try
            lstFields.DataSource = Nothing

            Dim oFieldDescriptor As Act.Framework.Histories.HistoryFieldDescriptor
            For Each oFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                lstFields.Items.Add(oFieldDescriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try
    End Sub

    Public Sub PopulateNoteFields()
        Try
            lstFields.DataSource = Nothing

            Dim oFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor
            For Each oFieldDescriptor In HostFramework.Notes.GetFieldDescriptors
                lstFields.Items.Add(oFieldDescriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try
    End Sub

    Public Sub PopulateOpportunityFields()
        Try
            lstFields.DataSource = Nothing

            Dim oFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
            ' Opportunity fields are added as MutableEntityFieldDescriptor objects, which is the
            ' type AddField's Opportunites case casts SelectedItem to.
            For Each oFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                lstFields.Items.Add(oFieldDescriptor)
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")
        End Try
    End Sub

    Public Sub PopulateOpportunityProductFields()
        Try
            lstFields.DataSource = Nothing
            Dim sField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            ' Product fields are read from the opportunity-product manager's mutable-entity
            ' descriptors and held as CustomEntityFieldDescriptor, the type AddField's Products
            ' case expects.
            For Each sField In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                lstFields.Items.Add(sField)
            Next
            ' The list shows each field's Alias, while AddField's Products case builds the
            ' inserted name from DisplayName. A field whose alias and display name differ is
            ' therefore shown under one name and inserted under the other.
            lstFields.DisplayMember = "Alias"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:PopulateOpportunityProductFields")
        End Try
    End Sub

    Public Sub PopulateTableList(ByVal lShowCustom As Boolean, ByVal defaultEntity As String)
        Try
            ' The list is rebuilt from scratch on each call, with the six built-in entries first
            ' and any custom tables after them.
            lstTables.Items.Clear()
            lstTables.Items.Add("Activity")
            lstTables.Items.Add("Contact")
            lstTables.Items.Add("Company")
            lstTables.Items.Add("Group")
            lstTables.Items.Add("Opportunity")
            lstTables.Items.Add("Opportunity Product")
            Dim lstPosition As Integer = 0
            Select Case defaultEntity.ToUpper
                Case "CONTACT"
                    lstPosition = 0
                Case "COMPANY"
                    lstPosition = 1
                Case "GROUP"
                    lstPosition = 2
                Case "OPPORTUNITY"
                    lstPosition = 3
            End Select

            ' Custom tables are appended in the row order of AvailViewsDataTable, and only rows
            ' flagged ViewIsCustomTable are used. When lShowCustom is False, the list holds only
            ' the six built-in entries.
            If lShowCustom = True Then
                Dim sList As Integer = 4
                For Each sRow As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                    If sRow.ViewIsCustomTable = True Then
                        lstTables.Items.Add(sRow.ViewName)
                        If sRow.ViewName.ToString.ToString = defaultEntity.ToUpper Then
                            lstPosition = sList
                        End If
                        sList = sList + 1
                    End If
                Next
            End If

            Dim selectedItem As String
            ' Selecting the matching item raises SelectedIndexChanged, which fills the field list
            ' through RefreshList. If no item matches defaultEntity, nothing is selected and the
            ' field list stays empty. Every item is a String, so the As String loop variable is
            ' always valid.
            For Each selectedItem In lstTables.Items
                ' The match ignores case, so "Opportunity Product" and "OPPORTUNITY PRODUCT"
                ' select the same entry, and Exit For keeps the first match when two entries share
                ' a name. When lShowCustom is False, a custom entity name never matches.
                If selectedItem.ToUpper = defaultEntity.ToUpper Then
                    lstTables.SelectedItem = selectedItem
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateTableList")
        End Try
    End Sub


    Public Sub PopulateResultsWithCustomFields()
        Try
            cboContactFields.DataSource = Nothing
            ' "(none)" is added before the descriptors, and Sorted is set only after all items are
            ' added, so the whole list is sorted together.
            cboContactFields.Items.Add("(none)")

            ' Entityname is still the constructor's value at this point, because the constructor
            ' fills the table list, and so fires RefreshList, only after this method returns.
            If Entityname IsNot Nothing Then

                Dim sCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
                ' The entity descriptor and then its sub-entity manager must both resolve.
                ' Otherwise the combo holds only "(none)".
                sCustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, Entityname)
                If sCustomEntityDescriptor IsNot Nothing Then

                    Dim sCustomSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                    sCustomSubEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(sCustomEntityDescriptor)

                    If sCustomSubEntityManager IsNot Nothing Then
                        Dim oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                        For Each oFieldDescriptor In sCustomSubEntityManager.GetCustomEntityFieldDescriptors
                            cboContactFields.Items.Add(oFieldDescriptor)
                        Next
                    End If

                End If
            End If

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithCustomFields")
        End Try
    End Sub

    Public Sub PopulateResultsWithProductService()
        Try
            cboContactFields.DataSource = Nothing
            Dim oDT As New DataTable("ACT_COLUMNS")
            Dim oRow As DataRow
            Dim sQueryString As String = String.Empty
            ' Only rows for the PRODUCT_SERVICE view are read. The ORDER BY has no lasting effect
            ' on the combo, because setting Sorted re-sorts the items by their text.
            sQueryString = "SELECT  * FROM      ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = 'PRODUCT_SERVICE') ORDER BY DISPLAYNAME "
            oDT = SQL.getSQLDataTable(HostFramework, EntityDataMode.PRODUCT_SERVICE, sQueryString, "ACT_COLUMNS")
            ' An empty result is raised as an exception only so that it is logged. The combo is
            ' then left without the "(none)" entry.
            If (oDT.Rows.Count = 0) Then
                Throw New Exception(Entityname & " table does not exist or has no fields.")
            End If

            cboContactFields.Items.Add("(none)")
            For Each oRow In oDT.Rows
                ' Each item is the raw FUNCTIONCOLUMN value rather than a descriptor, which is why
                ' the ResultsFieldText setter selects product-service entries by their bare name.
                cboContactFields.Items.Add(oRow("FUNCTIONCOLUMN"))
            Next

            cboContactFields.DisplayMember = "FUNCTIONCOLUMN"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithCustomFields")
        End Try
    End Sub


    Public Sub PopulateResultsWithContactFields()
        Try
            cboContactFields.DataSource = Nothing
            ' The combo's data source is cleared before items are added, because Windows Forms
            ' does not allow Items to be modified while a DataSource is bound.
            cboContactFields.ValueMember = "DisplayName"
            cboContactFields.DisplayMember = "DisplayName"

            cboContactFields.Items.Add("(none)")

            Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            ' These are the ContactFieldDescriptor objects that the ResultsFieldText setter later
            ' selects by descriptor for the Contact type.
            For Each oFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                cboContactFields.Items.Add(oFieldDescriptor)
            Next

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            ' With Sorted set, "(none)" is sorted together with the field names instead of staying
            ' first. SelectedIndex 0 in the ResultsFieldText setter is therefore whichever entry
            ' sorts first.
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithContactFields")
        End Try
    End Sub

    Public Sub PopulateResultsWithCompanyFields()
        Try
            cboContactFields.DataSource = Nothing
            cboContactFields.ValueMember = "DisplayName"
            cboContactFields.DisplayMember = "DisplayName"

            cboContactFields.Items.Add("(none)")

            Dim oFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
            For Each oFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                cboContactFields.Items.Add(oFieldDescriptor)
            Next

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithContactFields")
        End Try
    End Sub

    Public Sub PopulateResultsWithGroupFields()
        Try
            cboContactFields.DataSource = Nothing
            cboContactFields.ValueMember = "DisplayName"
            cboContactFields.DisplayMember = "DisplayName"

            cboContactFields.Items.Add("(none)")

            Dim oFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
            For Each oFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                cboContactFields.Items.Add(oFieldDescriptor)
            Next

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithContactFields")
        End Try
    End Sub

    Public Sub PopulateResultsWithOpportunityFields()
        Try
            cboContactFields.DataSource = Nothing
            cboContactFields.ValueMember = "DisplayName"
            cboContactFields.DisplayMember = "DisplayName"

            cboContactFields.Items.Add("(none)")

            Dim oFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
            ' Opportunities use the same GetFieldDescriptors call as PopulateOpportunityFields, so
            ' the result combo and the field list offer the same descriptors.
            For Each oFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                cboContactFields.Items.Add(oFieldDescriptor)
            Next

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithContactFields")
        End Try
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        Try
            ' The checks run in order and stop at the first failure, so the user fixes one problem
            ' at a time.
            If txtName.Text = String.Empty Then
                MessageBox.Show("Name cannot be empty.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtName.Focus()
                Exit Sub
            End If

            ' Only empty text fails this check. "(none)" is non-empty and passes.
            If cboContactFields.Text = String.Empty Then
                MessageBox.Show("Resulting field cannot be empty.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Opening the drop-down shows the user the result-field choices directly instead
                ' of only moving focus.
                cboContactFields.DroppedDown = True
                Exit Sub
            End If

            If SyntaxEditorControl1.Text = String.Empty Then
                MessageBox.Show("Formula cannot be empty.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtName.Focus()
                Exit Sub
            End If
            ' This uses the same single-paragraph Return rule as the Test button. Answering No
            ' cancels the save and leaves the dialog open. Answering Yes rewrites the editor text
            ' before the dialog closes, so FormulaText then includes the added "Return ".
            If SyntaxEditorControl1.Document.Paragraphs.Count = 1 Then
                If SyntaxEditorControl1.Text.ToUpper.Contains("RETURN ") = False Then
                    If MessageBox.Show("A 'Return' needs to be added to the formula." & vbCr & vbCr & " Do you want Impact to add this required code?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Exit Sub
                    Else
                        SyntaxEditorControl1.Text = "Return " & SyntaxEditorControl1.Text
                    End If
                End If
            End If

            ' The caller reads the properties after the dialog returns OK. Cancel comes from
            ' UiBtnCancel's DialogResult.
            DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnSave_Click")
        End Try
    End Sub


#Region "Add Field Selected from List to Command"

    Private Sub UibtnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAddField.Click
        AddField()
    End Sub

    Private Sub AddField()
        Try
            ' These pseudo-fields are inserted with their own text as the placeholder.
            If lstFields.Text = "(Macro)" Then
                MessageBox.Show("Macros are not supported at this time", "Macros", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf lstFields.Text = "(Unique Contact ID#)" Then
                InsertField("(Unique Contact ID#)", "(Unique Contact ID#)")
            ElseIf lstFields.Text = "(Database - Attachments Folder)" Then
                InsertField("(Database - Attachments Folder)", "(Database - Attachments Folder)")
            Else
                ' Each built-in table entry maps through PopulateFieldList to one of these cases.
                ' The cast in each case therefore matches the descriptor type that the table's
                ' Populate method added.
                Select Case ACTDatabasesTypes
                    Case ACTTableName.Contact
                        Dim sField As Act.Framework.Contacts.ContactFieldDescriptor
                        ' If no field is selected, sField is Nothing and reading Alias throws. The
                        ' outer Catch logs it and nothing is inserted.
                        sField = lstFields.SelectedItem
                        Dim sFieldName As String

                        ' IIf evaluates both arguments. In Visual Basic a string compared "=
                        ' Nothing" is also true when it is empty, so an empty or missing alias
                        ' falls back to Name. An alias produces "TBL_CONTACT." followed by the
                        ' alias, which InsertField then wraps in brackets.
                        sFieldName = IIf(sField.Alias = Nothing, sField.Name, "TBL_CONTACT." & sField.Alias)
                        ' Date-typed fields are wrapped in Date.Parse so the merged value reaches
                        ' the formula as a Date rather than a string.
                        If sField.ACTFieldType = Act.Framework.Database.FieldDataType.Timestamp Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateOnly Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                            ' For a date field with alias "BIRTHDAY" this inserts
                            ' Date.Parse("[TBL_CONTACT.BIRTHDAY]"). A field of any other type
                            ' inserts only [TBL_CONTACT.BIRTHDAY].
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If
                    Case ACTTableName.Companies
                        Dim sField As Act.Framework.Companies.CompanyFieldDescriptor
                        sField = lstFields.SelectedItem
                        Dim sFieldName As String

                        ' Companies follow the same scheme with the TBL_COMPANY prefix: alias
                        ' "REVENUE" becomes [TBL_COMPANY.REVENUE], and an empty alias inserts the
                        ' bare Name in brackets.
                        sFieldName = IIf(sField.Alias = Nothing, sField.Name, "TBL_COMPANY." & sField.Alias)
                        If sField.ACTFieldType = Act.Framework.Database.FieldDataType.Timestamp Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateOnly Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If
                    Case ACTTableName.Groups
                        Dim sField As Act.Framework.Groups.GroupFieldDescriptor
                        sField = lstFields.SelectedItem
                        Dim sFieldName As String

                        ' Groups use the TBL_GROUP prefix with the same alias-or-name rule.
                        sFieldName = IIf(sField.Alias = Nothing, sField.Name, "TBL_GROUP." & sField.Alias)
                        If sField.ACTFieldType = Act.Framework.Database.FieldDataType.Timestamp Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateOnly Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If
                    Case ACTTableName.Opportunites
                        Dim sField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
                        sField = lstFields.SelectedItem
                        Dim sFieldName As String

                        ' Opportunities use the TBL_OPPORTUNITY prefix with the same alias-or-name
                        ' rule.
                        sFieldName = IIf(sField.Alias = Nothing, sField.Name, "TBL_OPPORTUNITY." & sField.Alias)
                        If sField.ACTFieldType = Act.Framework.Database.FieldDataType.Timestamp Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateOnly Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If
                    Case ACTTableName.Products
                        Dim sField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                        sField = lstFields.SelectedItem
                        Dim sFieldName As String
                        ' Product fields are named by DisplayName, not Alias.
                        sFieldName = "TBL_PRODUCTS." & sField.DisplayName
                        If sField.ACTFieldType = Act.Framework.Database.FieldDataType.Timestamp Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateOnly Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If
                    Case ACTTableName.Activities
                        ' The activity list holds only CustomEntityFieldDescriptor items. This
                        ' guard keeps any other selection from reaching the cast.
                        If TypeOf lstFields.SelectedItem Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                            Dim sField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                            sField = lstFields.SelectedItem
                            Dim sFieldName As String
                            ' An activity field with alias "DUE" is inserted as
                            ' [CUST_TOOLKITEXTENDED_ACTV.DUE]. When the type check fails, nothing
                            ' is inserted and only focus moves.
                            sFieldName = IIf(sField.Alias = Nothing, sField.Name, "CUST_TOOLKITEXTENDED_ACTV." & sField.Alias)
                            If sField.ACTFieldType = Act.Framework.Database.FieldDataType.Timestamp Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateOnly Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                                InsertFieldDate(sFieldName, sFieldName)
                            Else
                                InsertField(sFieldName, sFieldName)
                            End If
                        End If

                    Case ACTTableName.Other
                        Dim sField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                        sField = lstFields.SelectedItem
                        Dim sFieldName As String

                        ' Entityname is the table entry last clicked, with its casing kept. A
                        ' custom table listed as "Projects" with field alias "BUDGET" gives
                        ' [CUST_Projects.BUDGET].
                        sFieldName = IIf(sField.Alias = Nothing, sField.Name, "CUST_" & Entityname & "." & sField.Alias)
                        If sField.ACTFieldType = Act.Framework.Database.FieldDataType.Timestamp Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateOnly Or sField.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If
                End Select
            End If
            ' Focus goes back to the editor after every path, including the macro notice, so the
            ' user can keep typing in the formula.
            SyntaxEditorControl1.Focus()
        Catch ex As Exception
            LogError.Write(ex, "AddField")
        End Try
    End Sub


    Public Sub InsertField(ByVal sFieldText As String, ByVal sFieldName As String)
        Try
            ' Determine the current text insertion position.     
            Dim pos As DocumentPosition = SyntaxEditorControl1.Document.CaretPosition
            ' The brackets mark a field placeholder. The Test button turns them into quotes, so
            ' the brackets must stay paired.
            SyntaxEditorControl1.Document.InsertText(pos, "[" & sFieldText & "]")
        Catch ex As Exception
            LogError.Write(ex, "InsertField")
        End Try
    End Sub

    Public Sub InsertFieldDate(ByVal sFieldText As String, ByVal sFieldName As String)
        Try
            ' Determine the current text insertion position.     
            Dim pos As DocumentPosition = SyntaxEditorControl1.Document.CaretPosition
            ' The placeholder sits inside a quoted string that is passed to Date.Parse. When the
            ' value is filled in, it is parsed at run time under the current culture.
            SyntaxEditorControl1.Document.InsertText(pos, "Date.Parse(""[" & sFieldText & "]"")")
        Catch ex As Exception
            LogError.Write(ex, "InsertField")
        End Try
    End Sub

#End Region

#Region "Test Field Selected from List to Command"

    Private Sub uiBtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTest.Click
        Try
            ' Each click creates a new compiler instance, so the CompilerErrors read below come
            ' only from this run.
            Dim cdvb As CompilerDynamicVB = New CompilerDynamicVB(HostApplication, HostFramework, Nothing)

            ' Only a single-paragraph formula is checked. Multi-line formulas are compiled as
            ' written. The match is case-insensitive and needs a space after RETURN, so "Return x"
            ' passes and a bare "Return" at the end of the text does not.
            If SyntaxEditorControl1.Document.Paragraphs.Count = 1 Then
                If SyntaxEditorControl1.Text.ToUpper.Contains("RETURN ") = False Then
                    If MessageBox.Show("A 'Return' needs to be added to the formula." & vbCr & vbCr & " Do you want Impact to add this required code?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Exit Sub
                    Else
                        ' Answering Yes changes the editor text itself, so the added "Return "
                        ' stays in the formula after the test.
                        SyntaxEditorControl1.Text = "Return " & SyntaxEditorControl1.Text
                    End If
                End If
            End If

            ' Every "[" and "]" becomes a double quote, so each bracketed field placeholder
            ' compiles as a string literal. No record data is merged in test mode, which is why
            ' the error message below warns that errors may come from unmerged data.
            cdvb.CompileAndTestCode("VB", SyntaxEditorControl1.Text.Replace("[", """").Replace("]", """"), Nothing, Nothing)
            ' Both a missing error collection and an empty one are treated as a clean compile.
            If cdvb.CompilerErrors Is Nothing Then
                MessageBox.Show("No errors.", "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf cdvb.CompilerErrors.Count = 0 Then
                MessageBox.Show("No errors.", "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim errorString As String = String.Empty
                Dim iError As Integer = 0
                For Each oCompileError As System.CodeDom.Compiler.CompilerError In cdvb.CompilerErrors
                    errorString = errorString & "line " & (oCompileError.Line - 19).ToString & vbCr & oCompileError.ErrorText & vbCr & vbCr
                    iError = iError + 1
                    ' The check runs after the text is appended, so up to 11 errors are listed
                    ' before the "more then 10" note. The count shown in the message is still the
                    ' full CompilerErrors.Count.
                    If iError > 10 Then
                        errorString = errorString & "more then 10 errors... "
                        Exit For
                    End If
                Next
                MessageBox.Show(cdvb.CompilerErrors.Count.ToString & " issue(s) was found." & vbCr & vbCr & "This could be due to data not being merged since we are in 'test' mode or due to a logic error in the code." & vbCr & vbCr & "Please remove any extra carriage returns." & vbCr & vbCr & errorString, "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SyntaxEditorControl1.Focus()
            End If
        Catch ex As Exception
            ' Failures in this handler are logged and also shown to the user, while most other
            ' handlers in this class only log.
            LogError.Write(ex, "uiBtnTest_Click")
            MessageBox.Show(ex.Message, "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Add Parameters"

    ''' <summary>
    ''' Double-clicking a field inserts it in the same way as the Add Field button.
    ''' </summary>
    Private Sub lstFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        AddField()
    End Sub

    Private Sub UiBtnInsertParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertParameters.Click
        Dim myStringBuilder As StringBuilder = GenerateCannedRoutineParameters()
        ' Each canned routine replaces the whole editor text rather than inserting at the caret.
        SyntaxEditorControl1.Text = myStringBuilder.ToString
    End Sub

#End Region

#Region "Add IFELSEString"
    Private Sub UiBtnInsertIFElseString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertIFElseString.Click
        Dim myStringBuilder As StringBuilder = GenerateCannedRoutineString()
        SyntaxEditorControl1.Text = myStringBuilder.ToString
    End Sub
#End Region

#Region "Add IFELSEDate"
    Private Sub UiBtnInsertIFElseDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertIFElseDate.Click
        Dim myStringBuilder As StringBuilder = GenerateCannedRoutineDate()
        SyntaxEditorControl1.Text = myStringBuilder.ToString
    End Sub
#End Region

#Region "Add DateDiff"
    Private Sub UiBtnInsertDateDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertDateDiff.Click
        Dim myStringBuilder As StringBuilder = GenerateCannedRoutineDateDiff()
        SyntaxEditorControl1.Text = myStringBuilder.ToString
    End Sub
#End Region

#Region "Add Replace Field"
    Private Sub UiBtnInsertFieldReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertFieldReplace.Click
        Dim myStringBuilder As StringBuilder = GenerateCannedRoutineReplaceField()
        ' Of the canned routines, only this one is also placed on the clipboard.
        Clipboard.SetDataObject(myStringBuilder.ToString)
        SyntaxEditorControl1.Text = myStringBuilder.ToString
    End Sub
#End Region


#Region "Generate Code for Canned Routines in Math Function"

    Private Function GenerateCannedRoutineReplaceField() As StringBuilder
        Try
            Dim sResultField As New StringBuilder
            ' [FIELD_A] uses the same bracket form that InsertField writes, so the Test button's
            ' bracket replacement treats it like any other field placeholder.
            sResultField.Append("Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(HostFramework, [FIELD_A] ).SetValue(Contact, ""StringVaue"")")
            Return sResultField
        Catch ex As Exception

        End Try
        Return Nothing
    End Function


    Private Function GenerateCannedRoutineDateDiff() As StringBuilder
        Try
            Dim sResultField As New StringBuilder
            ' DateDiff returns whole minutes, and "/" yields a Double, so a 90-minute gap returns
            ' 1.5 hours.
            sResultField.Append("RETURN (DateAndTime.DateDiff(DateInterval.Minute, [FIELD_A] , [FIELD_B] ))/60")
            Return sResultField
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    Private Function GenerateCannedRoutineDate() As StringBuilder
        Try
            Dim sResultField As New StringBuilder
            Dim sExpiration = "July 30, 2010"
            ' The sample date is parsed with Date.Parse, so the result depends on the current
            ' culture.
            sResultField.Append("If Date.Parse(""" & sExpiration & """) < System.DateTime.Now() Then " & vbCrLf)
            sResultField.Append("    Return System.DateTime.Now() " & vbCrLf)
            sResultField.Append("Else " & vbCrLf)
            sResultField.Append("    Return [FIELD_C] " & vbCrLf)
            sResultField.Append("End If " & vbCrLf)
            Return sResultField
        Catch ex As Exception

        End Try
        Return Nothing
    End Function


    Private Function GenerateCannedRoutineString() As StringBuilder
        Try
            Dim sResultField As New StringBuilder
            sResultField.Append("If [FIELD_A] <> [FIELD_B ]Then " & vbCrLf)
            ' This routine returns the strings "TRUE" and "FALSE" rather than Boolean values.
            sResultField.Append("    Return ""TRUE"" " & vbCrLf)
            sResultField.Append("Else " & vbCrLf)
            sResultField.Append("    Return ""FALSE"" " & vbCrLf)
            sResultField.Append("End If " & vbCrLf)
            Return sResultField
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    Private Function GenerateCannedRoutineParameters() As StringBuilder
        Try
            Dim sResultField As New StringBuilder

            ' The sample uses HostApplication, HostFramework, SubEntityForm and SubEntityItem by
            ' name, so it compiles only where those names are in scope.
            sResultField.Append("Messagebox.Show(""Contact = "" + HostApplication.ApplicationState.CurrentContact.Fullname)" & vbCrLf)
            sResultField.Append("Messagebox.Show(""Database= "" + HostFramework.CurrentDatabase)" & vbCrLf)

            sResultField.Append("Messagebox.Show(""Entity Is New = ""+ SubEntityForm.GetIsNew.Tostring())" & vbCrLf)
            sResultField.Append("Messagebox.Show(""EntityManager = ""+ SubEntityForm.GetEntityManager.ManagedEntity.Name)" & vbCrLf)
            ' The last sample reads the "record Manager" field through
            ' GetFieldDescriptorByANYString with the entity manager of SubEntityForm and
            ' SubEntityItem as the record.
            sResultField.Append("Messagebox.Show(""Record Manager = ""+Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(""record Manager"",SubEntityForm.GetEntityManager).getvalue(SubEntityItem ))" & vbCrLf)
            Return sResultField
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

#End Region

    Private Sub UiButtonLineNumbers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButtonLineNumbers.Click
        ' This opens the editor's built-in line-numbering dialog for the formula document.
        Dim command As DevExpress.XtraRichEdit.Commands.ShowLineNumberingFormCommand = New DevExpress.XtraRichEdit.Commands.ShowLineNumberingFormCommand(SyntaxEditorControl1)
        command.Execute()
    End Sub

    ''' <summary>
    ''' Each operator button inserts its operator with a space on each side at the caret, then
    ''' refocuses the editor. Inserting [A], then plus, then [B] reads "[A] + [B]".
    ''' </summary>
    Private Sub uiBtnAddPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddPlus.Click
        Dim pos As DocumentPosition = SyntaxEditorControl1.Document.CaretPosition
        SyntaxEditorControl1.Document.InsertText(pos, " + ")
        SyntaxEditorControl1.Focus()
    End Sub

    Private Sub uiBtnAddMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddMinus.Click
        Dim pos As DocumentPosition = SyntaxEditorControl1.Document.CaretPosition
        SyntaxEditorControl1.Document.InsertText(pos, " - ")
        SyntaxEditorControl1.Focus()
    End Sub

    Private Sub uiBtnAddMultiplication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddMultiplication.Click
        Dim pos As DocumentPosition = SyntaxEditorControl1.Document.CaretPosition
        SyntaxEditorControl1.Document.InsertText(pos, " * ")
        SyntaxEditorControl1.Focus()
    End Sub

    Private Sub uiBtnAddDivide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddDivide.Click
        Dim pos As DocumentPosition = SyntaxEditorControl1.Document.CaretPosition
        SyntaxEditorControl1.Document.InsertText(pos, " / ")
        SyntaxEditorControl1.Focus()
    End Sub

    ''' <summary>
    ''' This fires both on user clicks and when PopulateTableList selects the default entry during
    ''' construction.
    ''' </summary>
    Private Sub lstTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTables.SelectedIndexChanged
        RefreshList()
    End Sub

    Private Sub chkRunonStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRunonStartup.CheckedChanged
        If chkRunonStartup.Checked Then
            ' This notice appears whenever the box becomes checked, including when the
            ' isRunonStartup setter checks it.
            MessageBox.Show("When 'Run on schedule' option is ON this math function runs on a schedule." & vbCr & vbCr & "Please use the [Create] button in the 'Auto Run Schedule' area to create the schedule.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub SyntaxEditorControl1_Click(sender As Object, e As EventArgs) Handles SyntaxEditorControl1.Click

    End Sub
End Class
