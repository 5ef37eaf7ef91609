' Fills the form's TreeView2 with selectable entries and its cboContactFields combo box with field
' descriptors read from the host Act! framework, and wires the save buttons. Tree entries carry a
' colon-separated key as the node Name and a readable label as the node Text:
' "AUTOMATION:<ENTITY>:<VERB>:<TARGET>" or "ACTION:<ENTITY>:<VERB>:<TARGET>" for commands, and
' "FIELDS:TBL_<ENTITY>:" for field tables. Other code reads these keys back, so the strings must
' stay exactly as built here. PopulateTableList clears the tree before rebuilding it, but the two
' command builders only append. The combo builders reset DataSource and then add a "(none)" entry
' followed by descriptor objects. Every method logs and swallows its own exceptions, so a failure
' can leave a partly filled list.
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Products
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Act.Framework.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Data.Common

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports DevExpress.XtraRichEdit.API.Native

Partial Public Class frmMathFunctionEdit
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Adds automation commands for one entity kind as root-level nodes of TreeView2, without
    ''' clearing it first. actiontype is matched exactly and case-sensitively ("Activity",
    ''' "Contact", "CUSTOM" and so on), and a value that matches no Case adds nothing. The key uses
    ''' the upper-cased kind, so "Contact" produces "AUTOMATION:CONTACT:CREATE:CONTACT". When
    ''' Me.Automation is True, only the plain Create entries are offered and the other verbs are
    ''' left out.
    ''' </summary>
    Public Sub PopulatecboAutomationTypes(ByVal node As TreeNode, ByVal actiontype As String)
        Try
            Select Case actiontype
                Case "Activity"
                    Dim activityTypes() As Act.Framework.Activities.ActivityType

                    ' Adds one Create entry per activity type defined in the host. The type name
                    ' is appended as-is and is not upper-cased, so a type named "Call" gives the
                    ' key "AUTOMATION:ACTIVITY:CREATE:Call".
                    activityTypes = Me.HostFramework.Activities.GetActivityTypes()

                    For Each activityType As Act.Framework.Activities.ActivityType In activityTypes

                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATE:" & activityType.Name, "Activity - Create " & activityType.Name)
                    Next
                Case "Company"
                    TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATE:COMPANY", "Company - Create")
                    ' Attach is offered only when the form is not in automation mode; in
                    ' automation mode Company has just the Create entry.
                    If Me.Automation = False Then
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":ATTACH:COMPANY", "Company - Attach")
                    End If
                Case "Contact"
                    TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATE:CONTACT", "Contact - Create")
                    If Me.Automation = False Then
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":ATTACH:CONTACT", "Contact - Attach")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":DUPLICATE:CONTACT", "Contact - Duplicate")

                    End If
                Case "Group"
                    ' Group has no Create-only entry, so in automation mode the Group kind adds no
                    ' nodes at all.
                    If Me.Automation = False Then
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATE:GROUP", "Group - Create")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":ATTACH:GROUP", "Group - Attach")
                    End If

                Case "Opportunity"

                    TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATE:OPPORTUNITY", "Opportunity - Create")
                    If Me.Automation = False Then
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":ATTACH:OPPORTUNITY", "Opportunity - Attach")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":SHOW:OPPORTUNITY", "Opportunity - Show ")
                        ' The angle-bracket parts of these labels only describe the parameters
                        ' each command expects; the keys themselves hold no parameter values.
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATENAMED:OPPORTUNITY", "Opportunity - Create  <Opportunity Name>  <Opportunity Stage>")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":ADD:OPPORTUNITYPRODUCT", "Opportunity - Add <Product>")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":ADD1:OPPORTUNITYPRODUCT", "Opportunity - Add <Product> <edit?>")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":ADDALL:OPPORTUNITYPRODUCT", "Opportunity - Add <Product> <quan> <cost> <price> <disc> <edit?>")
                    End If

                Case "History"
                    TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATE:HISTORY", "History - Create")
                    If Me.Automation = False Then
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":EDIT:HISTORY", "History - Create and Edit")
                    End If
                Case "Note"
                    TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATE:NOTE", "Note - Create")
                    If Me.Automation = False Then
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":EDIT:NOTE", "Note - Create and Edit")
                    End If


                Case "Views"
                    ' Navigation entries are all suppressed in automation mode, so "Views" adds
                    ' nothing when Me.Automation is True.
                    If Me.Automation = False Then
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":NAVIGATE:CONTACT", "Views - Navigate to Contact")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":NAVIGATE:COMPANY", "Views - Navigate to Company")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":NAVIGATE:GROUP", "Views - Navigate to Group")
                        TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":NAVIGATE:OPPORTUNITY", "Views - Navigate to Opportunity")



                    End If
                Case "CUSTOM"
                    ' Custom tables appear only when ShowCustomTables is set, and only for rows
                    ' flagged ViewIsCustomTable. The key embeds the internal ViewCustomTableName
                    ' after "TBL_CUSTOM-", while the label uses ViewCustomTableDisplayName.
                    If ShowCustomTables = True Then
                        For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                            If dr.ViewIsCustomTable = True Then
                                TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":CREATE:TBL_CUSTOM-" & dr.ViewCustomTableName, dr.ViewCustomTableDisplayName & " - Create")
                                If Me.Automation = False Then
                                    TreeView2.Nodes.Add("AUTOMATION:" & actiontype.ToUpper & ":EDIT:TBL_CUSTOM-" & dr.ViewCustomTableName, dr.ViewCustomTableDisplayName & " - Create and Edit")
                                End If
                            End If
                        Next
                    End If


            End Select



        Catch ex As Exception
            ' Any exception is logged and swallowed, so nodes added before the failure stay in the
            ' tree.
            LogError.Write(ex, "PopulateTableList")
        End Try
    End Sub

    ''' <summary>
    ''' Action counterpart of the automation builder. It uses the "ACTION:" prefix, never checks
    ''' Me.Automation, and so always offers every verb for the matched kind. Like the automation
    ''' builder, it appends root-level nodes without clearing TreeView2.
    ''' </summary>
    Public Sub PopulatecboActionsTypes(ByVal node As TreeNode, ByVal actiontype As String)
        Try
            Select Case actiontype
                Case "MENU"
                    ' The MENU kind adds a single act-ui URI, which serves as both the node key
                    ' and its visible text.
                    TreeView2.Nodes.Add("act-ui://com.act/application/menu/file/synchronizenow", "act-ui://com.act/application/menu/file/synchronizenow")


                Case "Activity"
                    ' The two fixed Activity variants are added before the per-type entries, for
                    ' example "ACTION:ACTIVITY:CREATE:_EXTENDED".
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:_EXTENDED", "Activity - Create _EXTENDED")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:_WITHALARM", "Activity - Create _WITHALARM")
                    Dim activityTypes() As Act.Framework.Activities.ActivityType

                    activityTypes = Me.HostFramework.Activities.GetActivityTypes()

                    For Each activityType As Act.Framework.Activities.ActivityType In activityTypes

                        TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:" & activityType.Name, "Activity - Create " & activityType.Name)
                    Next

                Case "Company"
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:COMPANY", "Company - Create")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ATTACH:COMPANY", "Company - Attach")
                Case "Contact"
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:CONTACT", "Contact - Create")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ATTACH:CONTACT", "Contact - Attach")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":DUPLICATE:CONTACT", "Contact - Duplicate")

                Case "Group"
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:GROUP", "Group - Create")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ATTACH:GROUP", "Group - Attach")

                Case "Opportunity"
                    ' Opportunity has separate attach targets for the opportunity itself, its
                    ' contacts and its companies. They are told apart only by the last key
                    ' segment.
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ATTACH:OPPORTUNITY", "Opportunity - Attach")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ATTACH:OPPORTUNITYCONTACTS", "Opportunity - Attach Contacts")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ATTACH:OPPORTUNITYCOMPANIES", "Opportunity - Attach Companies")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATENAMED:OPPORTUNITY", "Opportunity - Create  <Opportunity Name>  <Opportunity Stage>")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:OPPORTUNITY", "Opportunity - Create")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":SHOW:OPPORTUNITY", "Opportunity - Show ")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ADD:OPPORTUNITYPRODUCT", "Opportunity - Add <Product>")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ADD1:OPPORTUNITYPRODUCT", "Opportunity - Add <Product> <edit?>")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":ADDALL:OPPORTUNITYPRODUCT", "Opportunity - Add <Product> <quan> <cost> <price> <disc> <edit?>")



                Case "History"
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:HISTORY", "History - Create")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":EDIT:HISTORY", "History - Create and Edit")
                Case "Note"
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:NOTE", "Note - Create")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":EDIT:NOTE", "Note - Create and Edit")

                Case "Views"
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":NAVIGATE:CONTACT", "Views - Navigate to Contact")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":NAVIGATE:COMPANY", "Views - Navigate to Company")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":NAVIGATE:GROUP", "Views - Navigate to Group")
                    TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":NAVIGATE:OPPORTUNITY", "Views - Navigate to Opportunity")


                Case "CUSTOM"
                    If ShowCustomTables = True Then
                        For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                            If dr.ViewIsCustomTable = True Then
                                ' Unlike the automation list, these labels use ViewName rather
                                ' than ViewCustomTableDisplayName, while the key still uses
                                ' ViewCustomTableName.
                                TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":CREATE:TBL_CUSTOM-" & dr.ViewCustomTableName, dr.ViewName & " - Create")
                                TreeView2.Nodes.Add("ACTION:" & actiontype.ToUpper & ":EDIT:TBL_CUSTOM-" & dr.ViewCustomTableName, dr.ViewName & " - Create and Edit")

                            End If
                        Next
                    End If


            End Select


        Catch ex As Exception
            LogError.Write(ex, "PopulateTableList")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds TreeView2 from scratch as a list of field tables. It adds six fixed entity roots
    ''' and then one root per custom table, and each root is filled with that table's fields by its
    ''' Populate...Fields helper. Finally it selects the root whose label matches defaultEntity.
    ''' </summary>
    Public Sub PopulateTableList(ByVal defaultEntity As String)
        Try
            TreeView2.Nodes.Clear()
            TreeView2.Nodes.Add("FIELDS:TBL_ACTIVITY:", "Activity")

            ' Nodes(key) finds the root by the Name just passed to Add, so each Add and its lookup
            ' must use the identical key string, including its trailing colon.
            PopulateActivityFields(TreeView2.Nodes("FIELDS:TBL_ACTIVITY:"))

            TreeView2.Nodes.Add("FIELDS:TBL_CONTACT:", "Contact")
            PopulateContactFields(TreeView2.Nodes("FIELDS:TBL_CONTACT:"))

            TreeView2.Nodes.Add("FIELDS:TBL_COMPANY:", "Company")
            PopulateCompanyFields(TreeView2.Nodes("FIELDS:TBL_COMPANY:"))

            TreeView2.Nodes.Add("FIELDS:TBL_GROUP:", "Group")
            PopulateGroupFields(TreeView2.Nodes("FIELDS:TBL_GROUP:"))

            TreeView2.Nodes.Add("FIELDS:TBL_OPPORTUNITY:", "Opportunity")
            PopulateOpportunityFields(TreeView2.Nodes("FIELDS:TBL_OPPORTUNITY:"))

            ' The key string here differs in spelling from the label, so any code that reads this
            ' key must use this exact text.
            TreeView2.Nodes.Add("FIELDS:TBL_OPPORTUNTIYPRODUCT:", "Opportunity Product")
            PopulateOpportunityProductFields(TreeView2.Nodes("FIELDS:TBL_OPPORTUNTIYPRODUCT:"))

            Dim selectedtable As Integer = 0
            Select Case defaultEntity.ToUpper
                Case "CONTACT"
                    selectedtable = 0
                Case "COMPANY"
                    selectedtable = 1
                Case "GROUP"
                    selectedtable = 2
                Case "OPPORTUNITY"
                    selectedtable = 3

            End Select
            ' Each custom table root is keyed "FIELDS:TBL_CUSTOM:" plus ViewName, and ViewName is
            ' also passed to PopulateCustomFields to choose which table's fields to load.
            If ShowCustomTables = True Then
                Dim tablecount As Integer = 4
                For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                    If dr.ViewIsCustomTable = True Then
                        TreeView2.Nodes.Add("FIELDS:TBL_CUSTOM:" & dr.ViewName, dr.ViewName)
                        PopulateCustomFields(TreeView2.Nodes("FIELDS:TBL_CUSTOM:" & dr.ViewName), dr.ViewName)
                        If dr.ViewName.ToString.ToString = defaultEntity.ToUpper Then
                            selectedtable = tablecount
                        End If
                        tablecount += 1
                    End If
                Next
            End If


            ' The default is selected by comparing node Text with defaultEntity, ignoring case, so
            ' "contact" selects the "Contact" root. Only the first match is used. If nothing
            ' matches, the selection is left unchanged.
            For Each node As TreeNode In TreeView2.Nodes
                If node.Text.ToUpper = defaultEntity.ToUpper Then
                    TreeView2.SelectedNode = node
                    Exit For
                End If
            Next

            ' Sorting is switched on after all roots and their children exist, so the tree is
            ' shown in alphabetical order of node text rather than insertion order.
            TreeView2.Sorted = True

        Catch ex As Exception
            LogError.Write(ex, "PopulateTableList")
        End Try
    End Sub


    ''' <summary>
    ''' Lists the fields of the custom sub-entity named by Me.Entityname. Only DataSource is reset
    ''' here and existing Items are not cleared, so a previous list stays in place and "(none)" and
    ''' the new fields are added after it.
    ''' </summary>
    Public Sub PopulateResultsWithCustomFields()
        Try
            cboContactFields.DataSource = Nothing
            cboContactFields.Items.Add("(none)")
            If Not Me.Entityname Is Nothing Then
                ' If Entityname is Nothing, or it resolves to no descriptor or no manager, the
                ' method adds nothing beyond "(none)".
                Dim subEntity As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.Entityname)
                If Not subEntity Is Nothing Then
                    Dim manager As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(subEntity)
                    If Not manager Is Nothing Then


                        Dim fields As CustomEntityFieldDescriptor() = manager.GetCustomEntityFieldDescriptors()
                        For Each field As CustomEntityFieldDescriptor In fields
                            cboContactFields.Items.Add(field)

                        Next
                    End If
                End If

            End If

            ' Items are descriptor objects, so DisplayMember makes each one show its DisplayName,
            ' while the "(none)" string shows as itself. Sorting applies to every item, "(none)"
            ' included.
            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithCustomFields")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the custom fields of opportunity products. It clears Items first, so calling it
    ''' repeatedly does not pile up entries.
    ''' </summary>
    Public Sub PopulateResultsWithProductService()
        Try
            cboContactFields.DataSource = Nothing
            cboContactFields.Items.Clear()
            cboContactFields.Items.Add("(none)")


            Dim iscustomfield As Boolean = True
            ' The index loop visits every element of the descriptor array in order. An empty array
            ' leaves only "(none)".
            Dim fields As CustomEntityFieldDescriptor() = Me.HostFramework.Products.OpportunityProductManager.GetCustomEntityFieldDescriptors()
            Dim i As Integer = 0
            While i < fields.Length
                Dim field As CustomEntityFieldDescriptor = fields(i)
                cboContactFields.Items.Add(field)


                i += 1
            End While

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithCustomFields")
        End Try
    End Sub

    ''' <summary>
    ''' Lists contact fields from the host. The member properties are set both before and after the
    ''' items are added, and the final pair (DisplayName to show, Value as value) is what takes
    ''' effect for the items.
    ''' </summary>
    Public Sub PopulateResultsWithContactFields()
        Try
            cboContactFields.DataSource = Nothing
            cboContactFields.ValueMember = "DisplayName"
            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.Items.Add("(none)")
            ' Items are not cleared first, so earlier entries stay in the list alongside these.
            Dim fields As ContactFieldDescriptor() = HostFramework.Contacts.GetContactFieldDescriptors()

            For Each field As ContactFieldDescriptor In fields
                cboContactFields.Items.Add(field)


            Next

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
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

            ' The same pattern as the contact list, but for company field descriptors from the
            ' host.
            Dim fields As CompanyFieldDescriptor() = HostFramework.Companies.GetCompanyFieldDescriptors()

            For Each field As CompanyFieldDescriptor In fields
                cboContactFields.Items.Add(field)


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

            ' The same pattern as the contact list, but for group field descriptors from the host.
            Dim fields As GroupFieldDescriptor() = HostFramework.Groups.GetGroupFieldDescriptors()

            For Each field As GroupFieldDescriptor In fields
                cboContactFields.Items.Add(field)


            Next

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithContactFields")
        End Try

    End Sub

    ''' <summary>
    ''' Lists opportunity fields. The loop variable is declared outside the loop as
    ''' MutableEntityFieldDescriptor, so each DBFieldDescriptor element is converted to that type as
    ''' it is assigned. An element that cannot be converted raises an exception, which is logged,
    ''' and the list then stops at that point.
    ''' </summary>
    Public Sub PopulateResultsWithOpportunityFields()
        Dim field As MutableEntityFieldDescriptor

        Try
            cboContactFields.DataSource = Nothing
            cboContactFields.ValueMember = "DisplayName"
            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.Items.Add("(none)")

            Dim fields As DBFieldDescriptor() = HostFramework.Opportunities.GetFieldDescriptors

            For Each field In fields
                cboContactFields.Items.Add(field)
            Next

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateResultsWithContactFields")
        End Try
    End Sub


    ''' <summary>
    ''' Handles both save buttons. It calls SaveChanges and ignores its result, so the form stays
    ''' open whether or not the save worked.
    ''' </summary>
    Private Sub uiBtnSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbSave.ItemClick, bbsave2.ItemClick
        Try
            SaveChanges()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Closes with DialogResult.OK only when SaveChanges returns True. On False the form stays open
    ''' so the user can correct the entry, and any exception is logged without closing the form.
    ''' </summary>
    Private Sub uiBtnSaveandClose_Click(sender As Object, e As EventArgs) Handles bbSaveAndClose.ItemClick
        Try
            If SaveChanges() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnSaveandClose_Click")
        End Try
    End Sub


End Class
