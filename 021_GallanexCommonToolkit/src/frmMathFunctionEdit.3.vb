' Sets up a dialog for editing a scripted formula tied to one kind of ACT record, such as a
' contact, company, group, opportunity, product row or custom table. The constructor first lays
' out the form according to the automation and properties flags, then stores the host references
' and table type. Only after that does it fill the field pickers, the category tree, the language
' list, the zoom level and the GET/SET field lists. ResultsFieldText and PopulateFields branch on
' the same stored ACTDatabasesTypes, Entityname and HostFramework, so those values must be set
' before either one runs. The trigger options are exposed as "TRUE"/"FALSE" strings backed by
' check boxes, and OrderID is backed by a spinner.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.ComponentModel
Imports Act.Framework.Database
Imports Act.Framework.Sales
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities.Objects
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.MathFunctions

Partial Public Class frmMathFunctionEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The constructor replaces this with the table returned by Preferences.LoadModulesDataSet, and
    ''' does so before PopulateTableList runs.
    ''' </summary>
    Private AvailViewsDataTable As New ModuleOptions.AvailViewsDataTable
    Private previewMode As Boolean = False
    Private previewOrigScript As String = String.Empty

    ''' <summary>
    ''' Set from the constructor arguments. Outside automation mode it decides whether the
    ''' properties panel stays visible or the editors grow into its space.
    ''' </summary>
    Private ShowProperties As Boolean = False
    Private ShowCustomTables As Boolean = False


    ''' <summary>
    ''' When True, the form is titled "Automation" and the properties and button panels are hidden.
    ''' The tree then starts with an Automation node in place of Actions, and the Controls node is
    ''' left out.
    ''' </summary>
    Private Automation As Boolean = False

    ''' <summary>
    ''' The constructor gives this editor and RichEditFunctions the same setup: fields are always
    ''' highlighted in red, a SyntaxHighlightService is attached, and they share the same zoom
    ''' factor.
    ''' </summary>
    Private WithEvents RichEditScript As DevExpress.XtraRichEdit.RichEditControl

    ''' <summary>
    ''' The getter upper-cases Boolean.ToString, so it returns exactly "TRUE" or "FALSE". The setter
    ''' compares case-insensitively, so "true" checks the box while any other text, including "",
    ''' unchecks it. A Nothing value throws at ToUpper. The five properties below follow the same
    ''' pattern.
    ''' </summary>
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

    ''' <summary>
    ''' The constructor makes this check box visible only for CONTACT tables, but the property still
    ''' reads and writes it when it is hidden.
    ''' </summary>
    Public Property RunStartup() As String
        Get
            Return chkRunStartup.Checked.ToString.ToUpper
        End Get
        Set(ByVal value As String)
            If value.ToUpper = "TRUE" Then
                chkRunStartup.Checked = True
            Else
                chkRunStartup.Checked = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like RunStartup, this is shown only for CONTACT tables and still round-trips its value when
    ''' hidden.
    ''' </summary>
    Public Property RunShutdown() As String
        Get
            Return chkRunShutdown.Checked.ToString.ToUpper
        End Get
        Set(ByVal value As String)
            If value.ToUpper = "TRUE" Then
                chkRunShutdown.Checked = True
            Else
                chkRunShutdown.Checked = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same "TRUE"/"FALSE" string convention as isRunonStartup.
    ''' </summary>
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

    ''' <summary>
    ''' For contact, company, group and opportunity tables the constructor hides this check box, but
    ''' its value is still returned.
    ''' </summary>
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

    ''' <summary>
    ''' For the four standard tables the constructor relabels this check box "Navigating". The
    ''' property value keeps the same meaning.
    ''' </summary>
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

    ''' <summary>
    ''' The getter converts the spinner value with Convert.ToInt32, which rounds a fractional value
    ''' to the nearest integer. The setter swallows any exception from the assignment, leaving the
    ''' spinner at its previous value.
    ''' </summary>
    Public Property OrderID() As Integer
        Get
            Return Convert.ToInt32(spnOrder.Value)
        End Get
        Set(ByVal value As Integer)
            Try
                spnOrder.Value = value
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the combo text as shown. The setter expects a bracketed name and keeps
    ''' only the text between the first "[" and the first "]", so "[Last Name]" becomes "Last Name".
    ''' Without brackets both IndexOf calls return -1, the length works out to -1 and Substring
    ''' throws.
    ''' </summary>
    Public Property ResultsFieldText() As String
        Get
            Return cboContactFields.Text
        End Get
        Set(ByVal value As String)

            ' Resetting to the first item first means that a name with no matching descriptor
            ' leaves item 0 selected instead of the earlier choice.
            If cboContactFields.Items.Count > 0 Then cboContactFields.SelectedIndex = 0

            ' Each branch turns the bare name into the descriptor type that this table's
            ' population routine put in the combo, and selects it only when the lookup returns
            ' something. Types with no branch, such as ACTIVITY, keep item 0.
            Select Case ACTDatabasesTypes

                Case ACTTableName.CONTACT

                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim contactDescr As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
                    If contactDescr IsNot Nothing Then cboContactFields.SelectedItem = contactDescr

                Case ACTTableName.COMPANY

                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim companyDescr As CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(value, HostFramework)
                    If companyDescr IsNot Nothing Then cboContactFields.SelectedItem = companyDescr

                Case ACTTableName.GROUP

                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim groupDescr As GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(value, HostFramework)
                    If groupDescr IsNot Nothing Then cboContactFields.SelectedItem = groupDescr

                Case ACTTableName.OPPORTUNITY

                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    Dim oppDescr As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, value)
                    If oppDescr IsNot Nothing Then cboContactFields.SelectedItem = oppDescr

                Case ACTTableName.SALES_EXTENSION

                    value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                    ' Products are matched by display name first, and by alias only if no display
                    ' name matches.
                    Dim productDescr As CustomEntityFieldDescriptor = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName(value, HostFramework.Products.OpportunityProductManager)
                    If productDescr Is Nothing Then productDescr = Gallanex.Common.Classes.Products.GetFieldDescriptorByAlias(value, HostFramework.Products.OpportunityProductManager)
                    If productDescr IsNot Nothing Then cboContactFields.SelectedItem = productDescr

                Case ACTTableName.CUSTOM

                    ' For the PRODUCT_SERVICE entity the bare name string itself is assigned as
                    ' the selection, not a descriptor. This mirrors the constructor, which routes
                    ' this entity name to its own population routines.
                    If Entityname = "PRODUCT_SERVICE" Then
                        value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)
                        cboContactFields.SelectedItem = value
                    Else
                        value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)

                        If Entityname IsNot Nothing Then
                            Dim fieldDescr As CustomEntityFieldDescriptor
                            ' The chain runs from entity descriptor to sub-entity manager to field
                            ' descriptor. A Nothing at any step stops the lookup and leaves item 0
                            ' selected.
                            Dim entityDescr As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)

                            If entityDescr IsNot Nothing Then
                                Dim subMgr As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(entityDescr)

                                If subMgr IsNot Nothing Then
                                    fieldDescr = Classes.CustomSubEntity.GetFieldDescriptorByANYString(value, subMgr)
                                    If fieldDescr IsNot Nothing Then cboContactFields.SelectedItem = fieldDescr
                                End If
                            End If
                        End If
                    End If

            End Select

        End Set
    End Property

    ''' <summary>
    ''' The "(none)" entry is reported as an empty string, so callers never see that placeholder
    ''' text.
    ''' </summary>
    Public Property OverrideFieldText() As String
        Get
            If cboContactFieldsLogical.Text = "(none)" Then
                Return String.Empty
            Else
                Return cboContactFieldsLogical.Text
            End If
        End Get
        Set(ByVal value As String)

            ' Empty input skips the bracket extraction. In VB, Nothing also compares equal to
            ' String.Empty, so a Nothing value skips it too.
            If value <> String.Empty Then value = value.Substring(value.IndexOf("[") + 1, value.IndexOf("]") - value.IndexOf("[") - 1)

            ' Items are matched by their ToString text, not by reference. The first equal item
            ' wins, and if none matches the current selection is left unchanged.
            For Each item As Object In cboContactFieldsLogical.Items
                If item.ToString = value Then
                    cboContactFieldsLogical.SelectedItem = item
                    Exit For
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' HostApplication arrives as Object and is converted to ActApplication on assignment. btn must
    ''' be a ButtonGallanex or Nothing. Both conversions run outside the Try block, so a wrong type
    ''' throws from the constructor.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As ACTTableName, ByVal sEntityname As String, ByVal Preferences As Preferences_Impact, ByVal lShowProperties As Boolean, ByVal lShowCustomTables As Boolean, ByVal btn As System.Windows.Forms.Control, ByVal automation As Boolean, ByVal comps As System.ComponentModel.ComponentCollection, ByVal ctrl As System.Windows.Forms.Control)


        InitializeComponent()

        ' These flags are stored before the layout code below, which reads ShowProperties.
        ShowProperties = lShowProperties
        ShowCustomTables = lShowCustomTables

        RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl

        ' Keeping fields always highlighted in red in both editors makes inserted fields stand out
        ' from the plain script text.
        RichEditScript.Options.Fields.HighlightMode = DevExpress.XtraRichEdit.FieldsHighlightMode.Always
        RichEditScript.Options.Fields.HighlightColor = Color.Red
        RichEditFunctions.Options.Fields.HighlightMode = DevExpress.XtraRichEdit.FieldsHighlightMode.Always
        RichEditFunctions.Options.Fields.HighlightColor = Color.Red

        Me.Automation = automation

        ' Any designer nodes are cleared before the mode-specific nodes are added. SetLineNumbers
        ' is called again near the end, after the zoom factor is applied.
        TreeView1.Nodes.Clear()
        SetLineNumbers()

        ' All nodes are built up front. Name is the key that identifies a node and Text is its
        ' caption, for example "AUTOMATION" versus "Automation". The Controls node uses the
        ' mixed-case key "Control".
        Dim nodeAutomation As New TreeNode("Automation", 9, 9)
        nodeAutomation.ImageIndex = 9
        nodeAutomation.Name = "AUTOMATION"
        nodeAutomation.Text = "Automation"

        Dim nodeActions As New TreeNode("Actions - ACT Menus", 3, 3)
        nodeActions.ImageIndex = 3
        nodeActions.Name = "ACTIONS"
        nodeActions.Text = "Actions - ACT Menus"

        Dim nodeValues As New TreeNode("Values - Get and Set Value", 1, 1)
        nodeValues.ImageIndex = 1
        nodeValues.Name = "VALUES"
        nodeValues.Text = "Values - Get and Set Value"

        Dim nodeFields As New TreeNode("Fields - Insert a Field", 2, 2)
        nodeFields.ImageIndex = 2
        nodeFields.Name = "FIELDS"
        nodeFields.Text = "Fields - Insert a Field"

        Dim nodeOperators As New TreeNode("Operators - Functions", 4, 4)
        nodeOperators.ImageIndex = 4
        nodeOperators.Name = "OPERATORS"
        nodeOperators.Text = "Operators - Functions"

        Dim nodeDateTime As New TreeNode("DateTime - Functions", 5, 5)
        nodeDateTime.ImageIndex = 5
        nodeDateTime.Name = "DATETIME"
        nodeDateTime.Text = "DateTime - Functions"

        Dim nodeLogical As New TreeNode("Logical - IF/ELSE Conditions", 6, 6)
        nodeLogical.ImageIndex = 6
        nodeLogical.Name = "LOGICAL"
        nodeLogical.Text = "Logical - IF/ELSE Conditions"

        Dim nodeMath As New TreeNode("Math - Convert Data", 7, 7)
        nodeMath.ImageIndex = 7
        nodeMath.Name = "MATH"
        nodeMath.Text = "Math - Convert Data"

        Dim nodeString As New TreeNode("String - Replace Characters", 8, 8)
        nodeString.ImageIndex = 8
        nodeString.Name = "STRING"
        nodeString.Text = "String - Replace Characters"

        Dim nodeControl As New TreeNode("Controls", 1, 1)
        nodeControl.ImageIndex = 1
        nodeControl.Name = "Control"
        nodeControl.Text = "Controls"


        ' These two bar items are hidden in both modes.
        bbBuild.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        bbadd2.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        ' Raising Top by 80 while adding 80 to Height keeps the bottom edge fixed and lets the
        ' editors fill the hidden panel's space. For example, Top 200 and Height 300 become Top
        ' 120 and Height 380, so the bottom stays at 500.
        If Me.Automation = True Then

            Me.Text = "Automation"

            pnlProperties.Visible = False
            RichEditScript.Height = RichEditScript.Height + 80
            RichEditScript.Top = RichEditScript.Top - 80
            RichEditFunctions.Height = RichEditFunctions.Height + 80
            RichEditFunctions.Top = RichEditFunctions.Top - 80
            pnlButton.Visible = False

            TreeView1.Nodes.Add(nodeAutomation)
            TreeView1.Nodes.Add(nodeLogical)
            TreeView1.Nodes.Add(nodeValues)
            TreeView1.Nodes.Add(nodeFields)
            TreeView1.Nodes.Add(nodeOperators)
            TreeView1.Nodes.Add(nodeDateTime)
            TreeView1.Nodes.Add(nodeMath)
            TreeView1.Nodes.Add(nodeString)


        Else
            ' Outside automation mode the tree opens with Actions and ends with Controls. The
            ' other seven categories appear in the same order in both modes.
            TreeView1.Nodes.Add(nodeActions)
            TreeView1.Nodes.Add(nodeLogical)
            TreeView1.Nodes.Add(nodeValues)
            TreeView1.Nodes.Add(nodeFields)
            TreeView1.Nodes.Add(nodeOperators)
            TreeView1.Nodes.Add(nodeDateTime)
            TreeView1.Nodes.Add(nodeMath)
            TreeView1.Nodes.Add(nodeString)
            TreeView1.Nodes.Add(nodeControl)

            If ShowProperties Then
                pnlProperties.Visible = True

            Else
                ' This is the same 80-pixel shift as in automation mode. Each path makes the shift
                ' at most once, so the editors never move twice.
                pnlProperties.Visible = False
                RichEditScript.Height = RichEditScript.Height + 80
                RichEditScript.Top = RichEditScript.Top - 80
                RichEditFunctions.Height = RichEditFunctions.Height + 80
                RichEditFunctions.Top = RichEditFunctions.Top - 80

            End If
            ' The passed control is kept in the control field, and its image and caption are
            ' copied onto uiBtnDesign so the design button looks like it. With no button, the
            ' button panel is hidden.
            If Not (btn Is Nothing) Then
                Dim designButton As ButtonGallanex
                control = btn
                designButton = btn
                uiBtnDesign.ImageOptions.Image = designButton.Image
                uiBtnDesign.Text = btn.Text
            Else
                pnlButton.Visible = False
            End If

        End If


        ' The host references and table type are stored only here, after the layout work. All the
        ' population steps inside the Try below read them.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Me.Entityname = sEntityname
        Me.Preferences = Preferences

        Me.Comps = comps
        Me.Ctrl = ctrl

        ' These two check boxes start hidden and are shown again only in the CONTACT branch.
        chkRunStartup.Visible = False
        chkRunShutdown.Visible = False

        Try

            ' This text is passed to PopulateTableList. It stays "CONTACT" for ACTIVITY and any
            ' unlisted type; a custom table other than products uses its own entity name.
            Dim sFindString As String = "CONTACT"

            Select Case Me.ACTDatabasesTypes

                Case ACTTableName.CONTACT

                    chkRunStartup.Visible = True
                    chkRunShutdown.Visible = True

                    PopulateResultsWithContactFields()
                    PopulateOverRideWithContactFields()

                    sFindString = "Contact"
                    ' The four standard tables hide the form-close trigger and rename form-open to
                    ' "Navigating".
                    chkActiveFormClose.Visible = False
                    chkActiveFormOpen.Text = "Navigating"

                Case ACTTableName.COMPANY

                    PopulateResultsWithCompanyFields()
                    PopulateOverRideWithCompanyFields()

                    sFindString = "Company"
                    chkActiveFormClose.Visible = False
                    chkActiveFormOpen.Text = "Navigating"

                Case ACTTableName.GROUP

                    PopulateResultsWithGroupFields()
                    PopulateOverRideWithGroupFields()

                    sFindString = "Group"
                    chkActiveFormClose.Visible = False
                    chkActiveFormOpen.Text = "Navigating"

                Case ACTTableName.OPPORTUNITY

                    PopulateResultsWithOpportunityFields()
                    PopulateOverRideWithOpportunityFields()

                    sFindString = "Opportunity"
                    chkActiveFormClose.Visible = False
                    chkActiveFormOpen.Text = "Navigating"

                Case ACTTableName.CUSTOM

                    If Entityname = "PRODUCT_SERVICE" Then
                        PopulateResultsWithProductService()
                        PopulateOverRideWithProductService()

                        sFindString = "Opportunity Product"
                    Else
                        PopulateResultsWithCustomFields()
                        PopulateOverRideWithCustomFields()

                        sFindString = sEntityname

                    End If

                ' Nothing is populated for activities, so both field combos stay empty.
                Case ACTTableName.ACTIVITY

            End Select

            ' The modules table has to be loaded before PopulateTableList searches it for
            ' sFindString.
            AvailViewsDataTable = Me.Preferences.LoadModulesDataSet(Me.HostFramework)
            PopulateTableList(sFindString)

            xxPopulateTreeView()

            ' Highlighter registration has its own Try, so a failure here is only logged and
            ' construction continues.
            Try
                RichEditScript.AddService(GetType(DevExpress.XtraRichEdit.Services.ISyntaxHighlightService), New SyntaxHighlightService(RichEditScript))
                RichEditFunctions.AddService(GetType(DevExpress.XtraRichEdit.Services.ISyntaxHighlightService), New SyntaxHighlightService(RichEditFunctions))

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "SyntaxEditorControl1.AddService")
            End Try

            ' A saved preference of exactly "C#" selects C#, and any other value, including empty,
            ' selects VB. The handler is attached only after this initial selection, so setting
            ' the default does not fire it.
            Try
                cboMathEntityLanguage.Items.Clear()
                cboMathEntityLanguage.Items.Add("VB")
                cboMathEntityLanguage.Items.Add("C#")

                If Me.Preferences.GetValue("MathFormula.Language") = "C#" Then
                    cboMathEntityLanguage.SelectedItem = "C#"
                Else
                    cboMathEntityLanguage.SelectedItem = "VB"
                End If

                AddHandler cboMathEntityLanguage.SelectedIndexChanged, AddressOf cboMathEntityType_cboMathEntityLanguage

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "Populate the Math Language type")
            End Try

            ' If the population routines left nothing selected, the first results field is chosen
            ' so the combo never starts blank when it has items.
            If cboContactFields.SelectedIndex = -1 Then
                If cboContactFields.Items.Count > 0 Then
                    cboContactFields.SelectedIndex = 0
                End If
            End If

            ' Any exception while selecting the first category is ignored, and the tree is left
            ' with no selection.
            Try
                TreeView1.SelectedNode = TreeView1.Nodes(0)
            Catch ex As Exception

            End Try
            ' An empty preference means a zoom of 1. Otherwise the stored text is parsed with
            ' Convert.ToSingle under the current culture. Text that does not parse throws to the
            ' outer Catch, which skips SetLineNumbers and PopulateFields.
            If Me.Preferences.GetValue("MathFormula.ZoomFactor") = "" Then
                RichEditScript.Views.SimpleView.ZoomFactor = 1
                RichEditFunctions.Views.SimpleView.ZoomFactor = 1
            Else
                RichEditScript.Views.SimpleView.ZoomFactor = Convert.ToSingle(Me.Preferences.GetValue("MathFormula.ZoomFactor"))
                RichEditFunctions.Views.SimpleView.ZoomFactor = Convert.ToSingle(Me.Preferences.GetValue("MathFormula.ZoomFactor"))
            End If

            SetLineNumbers()
            PopulateFields()

        Catch ex As Exception
            ' A failure anywhere in this block is only logged. The form is still created, but with
            ' whatever was populated before the error.
            Gallanex.Common.Utilities.LogError.Write(ex, "frmMathFunctionEdit:New")
        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the two field lists with one ObjectNamed per field descriptor of the current table,
    ''' labelled "SET: name" and "GET: name". Both lists display and return each item's Value
    ''' member.
    ''' </summary>
    Private Sub PopulateFields()

        Try
            lstFieldsSet.Items.Clear()
            lstFieldsSet.DisplayMember = "Value"
            lstFieldsSet.ValueMember = "Value"

            lstFieldsGet.Items.Clear()
            lstFieldsGet.DisplayMember = "Value"
            lstFieldsGet.ValueMember = "Value"

            Select Case Me.ACTDatabasesTypes

                Case ACTTableName.CONTACT

                    ' Only contacts skip binary and image fields; the other tables add every
                    ' descriptor.
                    Dim descrs() As DBFieldDescriptor = Me.HostFramework.Contacts.GetFieldDescriptors()

                    For Each descr As DBFieldDescriptor In descrs
                        If descr.ACTFieldType = FieldDataType.BinaryData Or descr.ACTFieldType = FieldDataType.Image Then
                            Continue For
                        Else
                            lstFieldsSet.Items.Add(New ObjectNamed(descr, "SET: " + DirectCast(descr, System.ComponentModel.MemberDescriptor).DisplayName))
                            lstFieldsGet.Items.Add(New ObjectNamed(descr, "GET: " + DirectCast(descr, System.ComponentModel.MemberDescriptor).DisplayName))
                        End If

                    Next

                Case ACTTableName.COMPANY

                    Dim descrs() As DBFieldDescriptor = Me.HostFramework.Companies.GetFieldDescriptors()

                    For Each descr As DBFieldDescriptor In descrs

                        lstFieldsSet.Items.Add(New ObjectNamed(descr, "SET: " + DirectCast(descr, System.ComponentModel.MemberDescriptor).DisplayName))
                        lstFieldsGet.Items.Add(New ObjectNamed(descr, "GET: " + DirectCast(descr, System.ComponentModel.MemberDescriptor).DisplayName))


                    Next

                Case ACTTableName.GROUP

                    Dim descrs() As DBFieldDescriptor = Me.HostFramework.Groups.GetFieldDescriptors()

                    For Each descr As DBFieldDescriptor In descrs

                        lstFieldsSet.Items.Add(New ObjectNamed(descr, "SET: " + DirectCast(descr, System.ComponentModel.MemberDescriptor).DisplayName))
                        lstFieldsGet.Items.Add(New ObjectNamed(descr, "GET: " + DirectCast(descr, System.ComponentModel.MemberDescriptor).DisplayName))

                    Next

                Case ACTTableName.OPPORTUNITY

                    Dim descrs() As DBFieldDescriptor = Me.HostFramework.Opportunities.GetFieldDescriptors()

                    For Each descr As DBFieldDescriptor In descrs

                        lstFieldsSet.Items.Add(New ObjectNamed(descr, "SET: " + DirectCast(descr, System.ComponentModel.MemberDescriptor).DisplayName))
                        lstFieldsGet.Items.Add(New ObjectNamed(descr, "GET: " + DirectCast(descr, System.ComponentModel.MemberDescriptor).DisplayName))

                    Next

                Case ACTTableName.SALES_EXTENSION

                    ' Product rows get their descriptors from the opportunity product manager, and
                    ' each one is read as a CustomEntityFieldDescriptor for its DisplayName.
                    Dim descrs() As MutableEntityFieldDescriptor = Me.HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors

                    For Each descr As CustomEntityFieldDescriptor In descrs
                        lstFieldsSet.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(descr, "SET: " + descr.DisplayName))
                        lstFieldsGet.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(descr, "GET: " + descr.DisplayName))
                    Next

                ' If the name does not resolve, it is upper-cased and the "CUSTOM " and " LIST"
                ' wrappers are stripped before one retry. For example, "Custom Projects List"
                ' becomes "CUSTOM PROJECTS LIST", then "PROJECTS LIST", then "PROJECTS".
                Case ACTTableName.CUSTOM, ACTTableName.PRODUCT_LIST

                    If Entityname IsNot Nothing Then


                        Dim CustomEnt = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Entityname)

                        If CustomEnt Is Nothing Then
                            Dim sName As String = Entityname.ToUpper.Replace("CUSTOM ", "")
                            sName = sName.ToUpper.Replace(" LIST", "")
                            CustomEnt = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, sName)

                        End If


                        If CustomEnt IsNot Nothing Then

                            ' If either the entity descriptor or its manager is Nothing, no custom
                            ' fields are added and both lists stay empty.
                            Dim subMgr As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEnt)

                            If subMgr IsNot Nothing Then
                                Dim repoFieldDescs() As DBFieldDescriptor = subMgr.GetFieldDescriptors()

                                For Each fieldDescr As CustomEntityFieldDescriptor In repoFieldDescs
                                    lstFieldsSet.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(fieldDescr, "SET: " + fieldDescr.DisplayName))
                                    lstFieldsGet.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(fieldDescr, "GET: " + fieldDescr.DisplayName))

                                Next


                            End If

                        End If
                    End If

                ' These table types add no fields, so both lists stay empty.
                Case ACTTableName.ACTIVITY

                Case ACTTableName.Line_Items

                Case ACTTableName.LOOKUP_LIBRARY

                Case ACTTableName.MARKETING_LIST

                Case ACTTableName.USER_DEFINED_MARKETING_LIST

            End Select

            ' Sorting runs after filling, and clearing the selection means no field is picked
            ' until the user chooses one. Because every entry shares its list's prefix, the order
            ' is effectively alphabetical by field name.
            lstFieldsSet.SortOrder = System.Windows.Forms.SortOrder.Ascending
            lstFieldsSet.SelectedIndex = -1
            lstFieldsGet.SortOrder = System.Windows.Forms.SortOrder.Ascending
            lstFieldsGet.SelectedIndex = -1

        Catch ex As Exception
            ' Unlike the constructor, which logs its errors, this method shows failures to the
            ' user in a message box captioned "PopulateFields".
            MessageBox.Show(ex.Message, "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

End Class
