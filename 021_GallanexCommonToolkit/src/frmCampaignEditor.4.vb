' Loads and reads a campaign record's update and scheduling options from datarow, and fills the
' group tree and saved-query grid that choose the campaign's targets. PopulateLists builds the
' group tree and query grid, then reselects the stored group and query. PopulateUpdateValues
' selects the stored update field and then pushes the stored value through the UpdateValue
' property, whose getter and setter send a value to whichever editor control suits that field's
' data type. UpdateTotalCount counts the target contacts for the chosen lookup type and turns that
' count into a number of sending days. The query grid keeps each query file's full path in column
' index 2, and the other methods read and match on that column.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Shared
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.DocEngine
Imports Gallanex.Common.Classes.Reporting
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.ListViewColumnSort
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports System.Drawing.Drawing2D
Imports Gallanex.Common.Data
Imports Act.Framework.MutableEntities
Imports System.Xml.XPath
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Gallanex.Common.Utilities.GallanexEnumorators

Partial Public Class frmCampaignEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the rows of the SELECT result that UpdateTotalCount runs for the ImpactList lookup
    ''' type.
    ''' </summary>
    Public WithEvents GridEX_Contacts As Janus.Windows.GridEX.GridEX
    Public WithEvents chkCreateHistory As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Also used as the value editor for Boolean fields in UpdateValue, where its checked state
    ''' becomes the text TRUE or FALSE.
    ''' </summary>
    Public WithEvents chkToday As System.Windows.Forms.CheckBox
    Public WithEvents chkUpdateAfter As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Restores the update options from datarow. The field must be selected before UpdateValue is
    ''' assigned, because the setter chooses its editor from the selected field's type and does
    ''' nothing when no field is selected. Any exception, such as a conversion failure on one
    ''' column, skips every assignment after it and is logged under LoadUI.
    ''' </summary>
    Private Sub PopulateUpdateValues()
        Try
            Dim contactfd As ContactFieldDescriptor
            Dim opportunityfd As OpportunityFieldDescriptor

            ' cboFields is expected to already hold the descriptor type that matches cboType,
            ' because each loop casts every item to that type while it looks for the stored
            ' display name.
            If cboType.SelectedValue = LookupTypes.ContactQuery Then
                For Each contactfd In cboFields.Items
                    If contactfd.DisplayName IsNot Nothing Then
                        If contactfd.DisplayName = datarow("Options_UpdateField") Then
                            cboFields.SelectedItem = contactfd
                            Exit For
                        End If
                    End If
                Next
            ElseIf cboType.SelectedValue = LookupTypes.OpportunityQuery Then
                For Each opportunityfd In cboFields.Items
                    If opportunityfd.DisplayName IsNot Nothing Then
                        If opportunityfd.DisplayName = datarow("Options_UpdateField") Then
                            cboFields.SelectedItem = opportunityfd
                            Exit For
                        End If
                    End If
                Next
            End If
            ' When the stored field name matches no item, the first field is selected so the value
            ' editors still have a type to work from. An empty list leaves nothing selected.
            If cboFields.SelectedIndex = -1 Then
                If cboFields.Items.Count > 0 Then
                    cboFields.SelectedIndex = 0
                End If
            End If
            ' UpdateValue is assigned after the field selection above, so the stored value goes to
            ' the editor for that field's type.
            UpdateUseToday = datarow("Options_UpdatewithToday")

            UpdateValue = datarow("Options_UpdateValue")
            chkUpdateAfter.Checked = datarow("Options_UpdateAfter")
            numAutoSendCount.Text = datarow("Email_AutoSendCount")

            chkCreateHistory.Checked = datarow("Options_CreateHistory")
        Catch ex As Exception
            LogError.Write(ex, "LoadUI")
        End Try
    End Sub

    ''' <summary>
    ''' Untyped property whose getter and setter both branch on the ACTFieldType of the selected
    ''' contact or opportunity field. The value therefore comes from, or goes to, the text box,
    ''' drop-down, date picker, numeric box or check box that the type maps to.
    ''' </summary>
    Public Property UpdateValue()

        Get
            ' With no field selected the getter returns an empty string. A field type that no case
            ' below returns for, or a lookup type that is neither query kind, falls through to the
            ' final Return False.
            If cboFields.SelectedItem Is Nothing Then Return ""
            If cboType.SelectedValue = LookupTypes.ContactQuery Then
                Dim scta As Act.Framework.Contacts.ContactFieldDescriptor
                scta = cboFields.SelectedItem
                Select Case scta.ACTFieldType
                    ' Text-like types use the drop-down when the host has a pick list for the
                    ' field, and the free text box otherwise. The setter makes the same choice, so
                    ' a value round-trips through the same control.
                    Case Act.Framework.Database.FieldDataType.AorAN, Act.Framework.Database.FieldDataType.AN, Act.Framework.Database.FieldDataType.ANDoP, Act.Framework.Database.FieldDataType.ANorAO, Act.Framework.Database.FieldDataType.State, Act.Framework.Database.FieldDataType.YesNo, Act.Framework.Database.FieldDataType.ZipCode
                        If HostFramework.PickLists.GetPickList(scta) Is Nothing Then
                            Return txtText.Text
                        Else
                            Return cboDropDown.Text
                        End If
                    Case Act.Framework.Database.FieldDataType.Date
                        Return dtDate.Value
                    Case Act.Framework.Database.FieldDataType.Time
                        Return txtText.Text
                    Case Act.Framework.Database.FieldDataType.Number
                        Return NumericEditBox.Value
                    Case Act.Framework.Database.FieldDataType.Currency
                        Return dtDate.Value
                    Case Act.Framework.Database.FieldDataType.DateandTime
                        Return dtDate.Value
                    Case Act.Framework.Database.FieldDataType.Decimal
                        Return NumericEditBox.Value
                    ' Link has no body, so a Link field leaves the Select and ends at Return
                    ' False. Image below behaves the same way.
                    Case Act.Framework.Database.FieldDataType.Link
                    Case Act.Framework.Database.FieldDataType.Integer
                        Return Convert.ToInt32(NumericEditBox.Value)
                    Case Act.Framework.Database.FieldDataType.Image
                    Case Act.Framework.Database.FieldDataType.AutoIncrement
                        Return dtDate.Value
                    Case Act.Framework.Database.FieldDataType.Boolean
                        ' A checked box gives True.ToString, which is True, and ToUpper turns it
                        ' into TRUE, the exact text the setter tests for.
                        Return chkToday.Checked.ToString.ToUpper
                End Select
            ElseIf cboType.SelectedValue = LookupTypes.OpportunityQuery Then
                Dim scta As Act.Framework.Opportunities.OpportunityFieldDescriptor
                scta = cboFields.SelectedItem
                Select Case scta.ACTFieldType
                    Case Act.Framework.Database.FieldDataType.AorAN, Act.Framework.Database.FieldDataType.AN, Act.Framework.Database.FieldDataType.ANDoP, Act.Framework.Database.FieldDataType.ANorAO, Act.Framework.Database.FieldDataType.State, Act.Framework.Database.FieldDataType.YesNo, Act.Framework.Database.FieldDataType.ZipCode
                        If HostFramework.PickLists.GetPickList(scta) Is Nothing Then
                            Return txtText.Text
                        Else
                            Return cboDropDown.Text
                        End If
                    Case Act.Framework.Database.FieldDataType.Date
                        Return dtDate.Value
                    Case Act.Framework.Database.FieldDataType.Time
                        Return txtText.Text
                    Case Act.Framework.Database.FieldDataType.Number
                        Return NumericEditBox.Value
                    Case Act.Framework.Database.FieldDataType.Currency
                        Return dtDate.Value
                    Case Act.Framework.Database.FieldDataType.DateandTime
                        Return dtDate.Value
                    Case Act.Framework.Database.FieldDataType.Decimal
                        Return NumericEditBox.Value
                    Case Act.Framework.Database.FieldDataType.Link
                    Case Act.Framework.Database.FieldDataType.Integer
                        ' The opportunity field with display name Status is edited through the
                        ' drop-down, so its value is the selected index rather than a number typed
                        ' into the numeric box. For example, the third entry gives 2.
                        If CType(cboFields.SelectedItem, OpportunityFieldDescriptor).DisplayName = "Status" Then
                            Return cboDropDown.SelectedIndex
                        Else
                            Return Convert.ToInt32(NumericEditBox.Value)
                        End If
                    Case Act.Framework.Database.FieldDataType.Image
                    Case Act.Framework.Database.FieldDataType.AutoIncrement
                        Return dtDate.Value
                    Case Act.Framework.Database.FieldDataType.Boolean
                        Return chkToday.Checked.ToString.ToUpper
                End Select
            End If
            ' Reached for the Link and Image types, for types without a case, and when cboType is
            ' neither query type.
            Return False
        End Get
        Set(ByVal value)
            ' Without a selected field or a non-empty value, the editors are left unchanged.
            If cboFields.SelectedIndex < 0 Then Exit Property
            If value = String.Empty Then Exit Property
            If cboType.SelectedValue = LookupTypes.ContactQuery Then
                Dim scta As Act.Framework.Contacts.ContactFieldDescriptor
                scta = cboFields.SelectedItem
                Select Case scta.ACTFieldType
                    Case Act.Framework.Database.FieldDataType.AorAN, Act.Framework.Database.FieldDataType.AN, Act.Framework.Database.FieldDataType.ANDoP, Act.Framework.Database.FieldDataType.ANorAO, Act.Framework.Database.FieldDataType.State, Act.Framework.Database.FieldDataType.YesNo, Act.Framework.Database.FieldDataType.ZipCode
                        If HostFramework.PickLists.GetPickList(scta) Is Nothing Then
                            txtText.Text = value
                        Else
                            cboDropDown.Text = value
                        End If
                    Case Act.Framework.Database.FieldDataType.Date
                        ' CDate throws on text it cannot read as a date. The exception goes to the
                        ' caller, which in PopulateUpdateValues is logged.
                        dtDate.Value = CDate(value)
                    Case Act.Framework.Database.FieldDataType.Time
                        txtText.Text = value
                    Case Act.Framework.Database.FieldDataType.Number
                        NumericEditBox.Value = value
                    Case Act.Framework.Database.FieldDataType.Currency
                        dtDate.Value = CDate(value)
                    Case Act.Framework.Database.FieldDataType.DateandTime
                        dtDate.Value = CDate(value)
                    Case Act.Framework.Database.FieldDataType.Decimal
                        NumericEditBox.Value = value
                    Case Act.Framework.Database.FieldDataType.Link
                    Case Act.Framework.Database.FieldDataType.Integer
                        NumericEditBox.Value = value
                    Case Act.Framework.Database.FieldDataType.Image
                    Case Act.Framework.Database.FieldDataType.AutoIncrement
                        dtDate.Value = CDate(value)
                    Case Act.Framework.Database.FieldDataType.Boolean
                        ' Only the exact text TRUE checks the box. Any other value leaves the box
                        ' in its current state rather than unchecking it.
                        If value.ToString = "TRUE" Then chkToday.Checked = True
                    Case Else
                End Select
            ElseIf cboType.SelectedValue = LookupTypes.OpportunityQuery Then
                Dim scta As Act.Framework.Opportunities.OpportunityFieldDescriptor
                scta = cboFields.SelectedItem
                Select Case scta.ACTFieldType
                    Case Act.Framework.Database.FieldDataType.AorAN, Act.Framework.Database.FieldDataType.AN, Act.Framework.Database.FieldDataType.ANDoP, Act.Framework.Database.FieldDataType.ANorAO, Act.Framework.Database.FieldDataType.State, Act.Framework.Database.FieldDataType.YesNo, Act.Framework.Database.FieldDataType.ZipCode
                        If HostFramework.PickLists.GetPickList(scta) Is Nothing Then
                            txtText.Text = value
                        Else
                            cboDropDown.Text = value
                        End If
                    Case Act.Framework.Database.FieldDataType.Date
                        dtDate.Value = CDate(value)
                    Case Act.Framework.Database.FieldDataType.Time
                        txtText.Text = value
                    Case Act.Framework.Database.FieldDataType.Number
                        NumericEditBox.Value = value
                    Case Act.Framework.Database.FieldDataType.Currency
                        dtDate.Value = CDate(value)
                    Case Act.Framework.Database.FieldDataType.DateandTime
                        dtDate.Value = CDate(value)
                    Case Act.Framework.Database.FieldDataType.Decimal
                        NumericEditBox.Value = value
                    Case Act.Framework.Database.FieldDataType.Link
                    Case Act.Framework.Database.FieldDataType.Integer
                        If CType(cboFields.SelectedItem, OpportunityFieldDescriptor).DisplayName = "Status" Then
                            ' Mirrors the getter: for Status, the stored integer is used as the
                            ' drop-down index, so a stored value of 2 selects the third entry.
                            cboDropDown.SelectedIndex = Convert.ToInt32(value)
                        Else
                            NumericEditBox.Value = value
                        End If
                    Case Act.Framework.Database.FieldDataType.Image
                    Case Act.Framework.Database.FieldDataType.AutoIncrement
                        dtDate.Value = CDate(value)
                    Case Act.Framework.Database.FieldDataType.Boolean
                        If value.ToString = "TRUE" Then chkToday.Checked = True
                    Case Else
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Works out how many contacts the current target covers, using the lookup type, and shows how
    ''' many days sending takes at the auto-send count per day. Errors are logged, and the label
    ''' keeps its previous text.
    ''' </summary>
    Private Sub UpdateTotalCount()
        Try
            Dim tot As Integer


            If cboType.SelectedValue = LookupTypes.ImpactList Then
                tot = 0
                ' An empty Action_Group leaves the total at zero.
                If datarow.Item("Action_Group").ToString.Length > 0 Then
                    ' When Action_Group starts with SELECT, the contact rows come from running the
                    ' Action_Select statement. They are bound to the contacts grid and counted,
                    ' and the table fields are refreshed from that result.
                    If datarow.Item("Action_Group").ToString.StartsWith("SELECT") Then
                        Try
                            Dim ds As DataSet = Data.SQL.getSQLDataSet(HostFramework, EntityDataMode.Contact, datarow.Item("Action_Select").ToString)
                            GridEX_Contacts.SetDataBinding(ds.Tables(0), "")
                            tot = ds.Tables(0).Rows.Count
                            PopulateTableFields()
                        Catch ex As Exception
                            LogError.Write(ex, "UpdateTotalCount")
                        End Try

                    ElseIf Data.SQL.IsGUID(datarow.Item("Action_Group").ToString) Then
                    End If
                Else
                    tot = 0
                End If
            ElseIf cboType.SelectedValue = LookupTypes.Group Then
                If Me.treeGroup.SelectedNode IsNot Nothing Then
                    ' Group tree node names hold the group's ID as text, so the selected node
                    ' converts straight back to a Guid. A name that is not a Guid throws and is
                    ' logged by the outer handler.
                    Dim cntFilter As New Guid(treeGroup.SelectedNode.Name.ToString)
                    ' Groups are matched by ID by walking every group from the host, and the loop
                    ' stops at the first match.
                    For Each grp As Act.Framework.Groups.Group In HostFramework.Groups.GetGroups(Nothing)
                        If grp.ID = cntFilter Then
                            tot = grp.GetContacts(Nothing).Count
                            Exit For
                        End If
                    Next
                End If
            ElseIf cboType.SelectedValue = LookupTypes.ContactQuery Then
                Dim whereclause As String = ""
                If GridEX_Queries.GetRow IsNot Nothing Then
                    ' Column index 2 of the query grid holds the full path of the query file. That
                    ' path is what goes to GetQueryCount, just as PopulateQueryList passes
                    ' File.FullName.
                    whereclause = GridEX_Queries.GetRow.Cells.Item(2).Text
                End If
                tot = Classes.Contacts.GetQueryCount(HostFramework, whereclause)
            ElseIf cboType.SelectedValue = LookupTypes.OpportunityQuery Then
                Dim whereclause As String = ""
                If GridEX_Queries.GetRow IsNot Nothing Then
                    whereclause = GridEX_Queries.GetRow.Cells.Item(2).Text
                End If
                tot = Classes.Contacts.GetQueryCount(HostFramework, whereclause)
            Else
            End If
            If Not numAutoSendCount.Value = "" Then
                ' VB's / divides as Double, so the result is rounded up to whole days. For
                ' example, 250 contacts at 100 per day gives Ceiling(2.5) = 3 and the label reads
                ' 3 days. A count of 0 makes the Integer conversion fail, and the outer handler
                ' logs it.
                Dim totday As Integer = System.Math.Ceiling(tot / Convert.ToInt32(numAutoSendCount.Value))
                ' The singular form is used only for exactly one day. Zero contacts give 0 days.
                If totday = 1 Then
                    lblDailySentText.Text = totday.ToString("n0") & " day"
                Else
                    lblDailySentText.Text = totday.ToString("n0") & " days"
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "UpdateTotalCount")
        End Try
    End Sub


    ''' <summary>
    ''' Builds the group tree and query grid, then selects the group and query stored in the
    ''' campaign record. The tree must be filled first, because the stored group is looked up among
    ''' its nodes.
    ''' </summary>
    Private Sub PopulateLists()
        Try
            PopulateGroupList()
            ' Find with searchAllChildren set to True searches nested groups too, matching the
            ' node Name, which holds the group ID.
            Dim treenodes As TreeNode() = treeGroup.Nodes.Find(datarow.Item("Action_Group").ToString, True)
            If treenodes.Length > 0 Then
                treeGroup.SelectedNode = treenodes(0)
            Else
                ' When the stored group is not in the tree, the first root node is selected. An
                ' empty tree makes this throw, and the exception is logged.
                treeGroup.SelectedNode = treeGroup.Nodes(0)
            End If
            PopulateQueryList()

            Dim ctr As Integer = 0
            ' Forces the grid's control to be created before its rows are walked and a row is
            ' selected.
            GridEX_Queries.CreateControl()
            For Each grid As GridEXRow In GridEX_Queries.GetRows
                ' Rows are matched on the query file path in column index 2, compared with the
                ' stored Action_Query. The counter tracks the row position to select.
                If grid.Cells.Item(2).Text = datarow.Item("Action_Query") Then
                    GridEX_Queries.Row = ctr
                    Exit For
                End If
                ctr += 1
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmCampaign:PopulateLists")
        End Try
    End Sub


#Region "Fill Lists"

    ''' <summary>
    ''' Depth-first search of a node collection and all its descendants for the node whose Name
    ''' equals the given text. It returns the first match, or Nothing when there is no match or an
    ''' exception is raised.
    ''' </summary>
    Private Function FindParentNode(TestNode As System.Windows.Forms.TreeNodeCollection, findnode As String) As TreeNode
        Try

            For Each t As TreeNode In TestNode
                If t.Name = findnode Then
                    Return t
                Else
                    Dim found As TreeNode = FindParentNode(t.Nodes, findnode)
                    If found IsNot Nothing Then Return found
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Builds the group hierarchy once. Later calls return at once while the tree holds nodes.
    ''' </summary>
    Private Sub PopulateGroupList()
        Try

            If treeGroup.Nodes.Count <> 0 Then Exit Sub
            treeGroup.Nodes.Clear()

            Dim group_hierarchy As GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY("Hierarchy Level", HostFramework)
            ' Groups are sorted ascending by the Hierarchy Level field. A child is attached only
            ' when its parent's node is already in the tree, so this order is what lets nested
            ' groups be placed.
            Dim sortList As SortCriteria() = {New SortCriteria(group_hierarchy, System.ComponentModel.ListSortDirection.Ascending)}
            ' Contact counts are gathered only when there are fewer than 50 groups, because each
            ' count queries a group's contacts.
            Dim showcount As Boolean = IIf(HostFramework.Groups.GetGroups(sortList).Count < 50, True, False)

            For Each grp As Group In HostFramework.Groups.GetGroups(sortList)
                If grp.ParentID = Nothing Then
                    Dim nde As New TreeNode
                    nde.Tag = grp.ID
                    nde.Name = grp.ID.ToString
                    nde.Text = grp.Name
                    If showcount Then
                        ' The count is stored as the node's ImageKey text, and the custom DrawNode
                        ' handler prints it at the right edge instead of using it as an image key.
                        nde.ImageKey = grp.GetContacts(Nothing).Count.ToString
                    Else
                        nde.ImageKey = ""
                    End If
                    treeGroup.Nodes.Add(nde)
                Else
                    Try
                        ' A group whose parent node cannot be found yet is not added. Errors while
                        ' adding a child are ignored, so the remaining groups are still processed.
                        If FindParentNode(treeGroup.Nodes, grp.ParentID.ToString) IsNot Nothing Then
                            If showcount = True Then
                                ' The Add overload takes key, text and image key, so child nodes
                                ' get the group ID as their Name and the count as their ImageKey,
                                ' but no Tag.
                                FindParentNode(treeGroup.Nodes, grp.ParentID.ToString).Nodes.Add(grp.ID.ToString, grp.Name, grp.GetContacts(Nothing).Count.ToString)
                            Else
                                FindParentNode(treeGroup.Nodes, grp.ParentID.ToString).Nodes.Add(grp.ID.ToString, grp.Name, "")
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
            ' Sorts the nodes at each level alphabetically by their text once the tree is built.
            treeGroup.Sort()
        Catch ex As Exception
            LogError.Write(ex, "PopulateGroup")
        End Try
    End Sub


    ''' <summary>
    ''' Owner-draws a group node: a full-width highlight band for the selected node, the name
    ''' indented by depth, and the contact count from ImageKey near the right edge.
    ''' </summary>
    Private Sub myTreeView_DrawNode(sender As Object, e As System.Windows.Forms.DrawTreeNodeEventArgs)
        ' Depth is the number of path separators in FullPath. A root node is at depth 0, and a
        ' grandchild is at depth 2, so its text starts at 20 + 2 * 10 = 40 pixels.
        Dim LEV As Integer = e.Node.FullPath.Split("\").Length - 1
        Dim adjust As Boolean = False
        If e.Node Is treeGroup.SelectedNode Then
            Using highlightBrush As Brush = New SolidBrush(Color.FromArgb(196, 213, 255))
                e.Graphics.FillRectangle(highlightBrush, New Rectangle(0, e.Node.Bounds.Y, treeGroup.Width, e.Node.Bounds.Height))
            End Using
        End If
        ' Names are cut to 25 characters so they do not run into the count column drawn 60 pixels
        ' from the right edge.
        TextRenderer.DrawText(e.Graphics, Microsoft.VisualBasic.Left(e.Node.Text, 25), treeGroup.Font, New Point(20 + (LEV * 10), e.Node.Bounds.Y), Color.Black)
        TextRenderer.DrawText(e.Graphics, e.Node.ImageKey, treeGroup.Font, New Point(treeGroup.Width - 60, e.Node.Bounds.Y), Color.Black)

        If (e.State And TreeNodeStates.Focused) <> 0 Then
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Using highlightBrush As Brush = New SolidBrush(Color.FromArgb(196, 213, 255))
            End Using
            Using focusPen As Pen = New Pen(Color.Red)
                focusPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                Dim rectFocus As Rectangle = New Rectangle(0, e.Node.Bounds.Y, treeGroup.Width, e.Node.Bounds.Height)
                rectFocus.Size = New Size(rectFocus.Width - 1, rectFocus.Height - 1)
            End Using
        End If
        Exit Sub

    End Sub


    ''' <summary>
    ''' Fills the query grid with the saved query files from the workgroup's Queries folder, one row
    ''' per file holding its name, contact count and full path. It then reselects the query that was
    ''' selected before the refresh.
    ''' </summary>
    Private Sub PopulateQueryList()
        Try
            Dim whereclause As String = ""
            ' Captures the current selection's file path before the grid is cleared, so the same
            ' query can be reselected after the rebuild.
            If Me.GridEX_Queries.GetRow IsNot Nothing Then
                whereclause = Me.GridEX_Queries.GetRow.Cells.Item(2).Text
            End If

            Dim di As New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
            Dim queryextension As String = "*.QRY" '(Queries)
            ' Opportunity lookups list files with the ORY extension, and every other lookup type
            ' lists QRY files.
            If cboType.SelectedValue = LookupTypes.OpportunityQuery Then
                queryextension = "*.ORY" '(Opportunities)
            Else
            End If

            GridExFunctions.GridExSetDefaultStyle(GridEX_Queries)
            GridEX_Queries.AlternatingColors = False
            GridEX_Queries.GridLines = GridLines.Horizontal
            GridEX_Queries.ClearItems()

            GridEX_Queries.TotalRow = InheritableBoolean.True
            GridEX_Queries.ColumnHeaders = InheritableBoolean.True

            If GridEX_Queries.RowCount = 0 Then
                ' Counting runs a query per file, so counts are filled only when there are fewer
                ' than 50 files. Otherwise the count column shows 0.
                Dim showcount As Boolean = IIf(di.GetFiles(queryextension).Length < 50, True, False)
                For Each File As System.IO.FileInfo In di.GetFiles(queryextension)
                    Dim doc As String = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(File.Name)
                    Try
                        ' Display names are cut to 25 characters. For example, a 30-character file
                        ' name keeps its first 25.
                        doc = doc.Substring(0, IIf(doc.Length > 25, 25, doc.Length))
                    Catch ex As Exception
                    End Try
                    If showcount = True Then
                        ' The third value, the full file path, is the key that UpdateTotalCount
                        ' and PopulateLists read back from column index 2.
                        GridEX_Queries.AddItem(New Object() {doc, Classes.Contacts.GetQueryCount(HostFramework, File.FullName), File.FullName})
                    Else
                        GridEX_Queries.AddItem(New Object() {doc, 0, File.FullName})
                    End If
                Next
            End If

            ' The previous selection is restored by matching the path in column index 2. When no
            ' row matches, the grid keeps its default row.
            If Not whereclause = "" Then
                Dim ctr As Integer = 0
                For Each grid As GridEXRow In GridEX_Queries.GetRows
                    If grid.Cells.Item(2).Text = whereclause Then
                        Me.GridEX_Queries.Row = ctr
                        Exit For
                    End If
                    ctr += 1
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadQueryList")
        End Try
    End Sub


#End Region


End Class
