' Runs a multi-step report wizard. UpdatePanels shows one panel at a time, driven by the shared
' counter _iCurrentPanel, and keeps Back, Next and Finish in step with it. It also skips the
' child-table panels when too few tables were chosen. Setup routines fill the style,
' script-language, security, category and report-type choices, load view names from the database
' into the parent-table list, and build the child-table trees from that list. The tree of chosen
' tables then feeds UpdatePanels, which loads the field lists for each chosen table as its panel
' appears. The last panel checks the report name and any overwrite before Finish closes the form
' with DialogResult.Yes, while Cancel closes it with DialogResult.Cancel after confirmation.
Partial Public Class frmWizard
    Inherits System.Windows.Forms.Form

#Region "Next/Back Buttons"

    ''' <summary>
    ''' Forward tells which way to keep moving when a panel is skipped. The method calls itself
    ''' after changing _iCurrentPanel, so each skip or validation bounce re-runs the whole layout
    ''' for the new panel number.
    ''' </summary>
    Private Sub UpdatePanels(ByVal Forward As Boolean)

        'Make sure we are in bounds of the number of panels
        If _iCurrentPanel > _iPanelCount Then _iCurrentPanel = _iPanelCount
        ' Clamping comes first so the button states and the Select Case below see a panel number
        ' from 1 to _iPanelCount; for example, 0 becomes 1.
        If _iCurrentPanel < 1 Then _iCurrentPanel = 1

        'Deal with enabling/disabling the buttons
        uiBtnBack.Enabled = (_iCurrentPanel > 1)
        uiBtnNext.Enabled = (_iCurrentPanel < _iPanelCount)
        ' Finish starts disabled on every call and is enabled again only at the end of panel 8,
        ' after the name checks pass.
        uiBtnFinish.Enabled = False

        'Fill out the template wizard panel to make the panel visible space bigger
        wizWelcome.Dock = DockStyle.Fill
        wizReportData.Dock = DockStyle.Fill
        wizMaster.Dock = DockStyle.Fill
        wizChild1.Dock = DockStyle.Fill
        wizChild2.Dock = DockStyle.Fill
        wizChild3.Dock = DockStyle.Fill
        wizlAttributes.Dock = DockStyle.Fill
        wizFinished.Dock = DockStyle.Fill
        pnlChildren.Dock = DockStyle.Fill
        pnlMultiColumn.Dock = DockStyle.Fill
        ' The preview picture is refreshed on every panel change. The defaults below show it with
        ' the report type label; panels 1 and 2 hide them again and show the wizard picture, and
        ' panel 8 adds the checked flag.
        UpdatePicPreview()
        picPreview.Visible = True
        lblReportType.Visible = True
        picCheckedFlag.Visible = False
        picWizard.Visible = False

        'Switch the panels
        Select Case _iCurrentPanel

            Case 1
                wizWelcome.BringToFront()
                picPreview.Visible = False
                lblReportType.Visible = False
                picWizard.Visible = True

            Case 2
                wizReportData.BringToFront()
                picPreview.Visible = False
                lblReportType.Visible = False
                picWizard.Visible = True

            Case 3

                wizMaster.BringToFront()
                ' Both field lists come from the table chosen in lstParentTable. The available
                ' lists and the selected default lists are refilled each time this panel is shown,
                ' including when coming back from a later panel.
                PopulateFields(CStr(lstParentTable.SelectedItem), lbAvailParentFields, lbAvailParentFieldsSorting, lbAvailParentFieldsGrouping)
                PopulateDefaults(CStr(lstParentTable.SelectedItem), lbSelectedParentFields, lbSelectedParentFieldsSorting, lbSelectedParentFieldsGrouping)


            Case 4
                ' Child panel 1 appears only when the flattened tree of chosen tables has more
                ' than one node, and its field lists use the Name of the node at position 1.
                ' Otherwise the counter moves on in the current direction and the method re-runs.
                ' With a single node, Next from panel 3 goes through 4, 5 and 6 and lands on 7,
                ' and Back from 7 goes through 6, 5 and 4 and lands on 3.
                If FlattenNodes(lstChildrenSelected).Count > 1 Then
                    PopulateFields(FlattenNodes(lstChildrenSelected).Item(1).Name, lbAvailChild1Fields, lbAvailChild1FieldsSorting, lbAvailChild1FieldsGrouping)
                    PopulateDefaults(FlattenNodes(lstChildrenSelected).Item(1).Name, lbSelectedChild1Fields, lbSelectedChild1FieldsSorting, lbSelectedChild1FieldsGrouping)
                    wizChild1.BringToFront()
                Else
                    If Forward = True Then
                        _iCurrentPanel = _iCurrentPanel + 1
                    Else
                        _iCurrentPanel = _iCurrentPanel - 1
                    End If
                    UpdatePanels(Forward)
                End If

            Case 5
                ' Same rule as panel 4 with the next position: more than two nodes are needed, and
                ' the node at position 2 supplies the table name.
                If FlattenNodes(lstChildrenSelected).Count > 2 Then
                    PopulateFields(FlattenNodes(lstChildrenSelected).Item(2).Name, lbAvailChild2Fields, lbAvailChild2FieldsSorting, lbAvailChild2FieldsGrouping)
                    PopulateDefaults(FlattenNodes(lstChildrenSelected).Item(2).Name, lbSelectedChild2Fields, lbSelectedChild2FieldsSorting, lbSelectedChild2FieldsGrouping)
                    wizChild2.BringToFront()
                Else
                    If Forward = True Then
                        _iCurrentPanel = _iCurrentPanel + 1
                    Else
                        _iCurrentPanel = _iCurrentPanel - 1
                    End If
                    UpdatePanels(Forward)
                End If

            Case 6
                ' Same rule again, needing more than three nodes and using the node at position 3.
                ' Panel 7 has no such test, so a forward skip from here stops there.
                If FlattenNodes(lstChildrenSelected).Count > 3 Then
                    PopulateFields(FlattenNodes(lstChildrenSelected).Item(3).Name, lbAvailChild3Fields, lbAvailChild3FieldsSorting, lbAvailChild3FieldsGrouping)
                    PopulateDefaults(FlattenNodes(lstChildrenSelected).Item(3).Name, lbSelectedChild3Fields, lbSelectedChild3FieldsSorting, lbSelectedChild3FieldsGrouping)
                    wizChild3.BringToFront()
                Else
                    If Forward = True Then
                        _iCurrentPanel = _iCurrentPanel + 1
                    Else
                        _iCurrentPanel = _iCurrentPanel - 1
                    End If
                    UpdatePanels(Forward)
                End If

            Case 7
                ' Focus goes to the report name box because panel 8 refuses to open without a
                ' name.
                txtReportName.Focus()
                wizlAttributes.BringToFront()

            Case 8
                ' Only an empty string is rejected here. The user is sent back to panel 7 by
                ' resetting the counter and re-running the layout, and Exit Sub keeps the rest of
                ' panel 8 from running after that nested call returns.
                If txtReportName.Text = String.Empty Then
                    System.Windows.Forms.MessageBox.Show("Please enter a report name.", My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    txtReportName.Focus()
                    _iCurrentPanel = 7
                    UpdatePanels(Forward)
                    Exit Sub
                Else
                    ' The file name is the reports folder plus the name with ".repx" added when
                    ' missing. For example, "Sales " becomes "Sales.repx", and " Sales.repx"
                    ' becomes "Sales.repx".
                    ReportNameandPath = CurrentReportsFolder + IIf(txtReportName.Text.Trim.EndsWith(".repx"), txtReportName.Text.Trim, txtReportName.Text.Trim + ".repx")
                    If System.IO.File.Exists(ReportNameandPath) Then
                        ' The overwrite question defaults to No (Button2). Yes falls through to
                        ' finish the panel, while No sends the user back to panel 7 to change the
                        ' name, in the same way as an empty name.
                        If System.Windows.Forms.MessageBox.Show(System.IO.Path.GetFileName(ReportNameandPath) + " already exists.                     " + vbCr + "Do you want to replace it?", My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Else
                            txtReportName.Focus()
                            _iCurrentPanel = 7
                            UpdatePanels(Forward)
                            Exit Sub
                        End If
                    End If
                End If
                ' Reached only once the name is present and the file is either new or accepted for
                ' replacement.
                uiBtnFinish.Enabled = True
                wizFinished.BringToFront()
                picCheckedFlag.Visible = True
        End Select
    End Sub

#End Region

#Region "Form Cancel .. Open Report Runner"

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        ' The default button is No, so pressing Enter keeps the wizard open; only Yes sets
        ' DialogResult to Cancel and closes the form.
        If System.Windows.Forms.MessageBox.Show("Are your sure you want to cancel the report wizard?", My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If

    End Sub

    Private Sub uiBtnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFinish.Click
        ' Yes marks a finished wizard, as opposed to the Cancel result set by uiBtnCancel_Click.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

#End Region

#Region "Populate Parent Tables Controls"

    Private Sub chkSystemTables_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSystemTables.CheckedChanged
        ' Toggling the checkbox rebuilds the parent-table list with or without the system views
        ' and reselects CONTACT, since PopulateParentTable upper-cases the name. The wait cursor
        ' covers the database query.
        Cursor.Current = Cursors.WaitCursor
        PopulateParentTable("Contact")
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PopulateReportStyle()

        Try

            ' Clearing first lets the method run more than once without duplicate entries.
            cboReportStyle.Items.Clear()
            cboReportStyle.Items.Add(Gallanex.Common.Reporting.ReportStyle.Band)
            cboReportStyle.Items.Add(CType(Gallanex.Common.Reporting.ReportStyle.Standard, Gallanex.Common.Reporting.ReportStyle))

            ' Band is the default style. The security box is bound to every value of the
            ' SecurityRoles enum, with one value preselected.
            cboReportStyle.SelectedItem = CType(Gallanex.Common.Reporting.ReportStyle.Band, Gallanex.Common.Reporting.ReportStyle)
            cboSecurity.DataSource = System.Enum.GetValues(GetType(Gallanex.Common.Reporting.Data.SecurityRoles))
            cboSecurity.SelectedItem = CType(Gallanex.Common.Reporting.Data.SecurityRoles.ActOnlyWriteWhenModifySecurity, Gallanex.Common.Reporting.Data.SecurityRoles)

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateReportStyle")

        End Try

    End Sub

    Private Sub PopulateScriptlanguage()

        Try

            ' Three script languages are offered and Visual Basic is preselected; clearing first
            ' keeps repeat calls from adding duplicates.
            cboScriptlanguage.Items.Clear()
            cboScriptlanguage.Items.Add(DevExpress.XtraReports.ScriptLanguage.CSharp)
            cboScriptlanguage.Items.Add(DevExpress.XtraReports.ScriptLanguage.JScript)
            cboScriptlanguage.Items.Add(DevExpress.XtraReports.ScriptLanguage.VisualBasic)
            cboScriptlanguage.SelectedItem = CType(DevExpress.XtraReports.ScriptLanguage.VisualBasic, DevExpress.XtraReports.ScriptLanguage)

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateScriptlanguage")

        End Try

    End Sub

    Private Sub PopulateCategory()
        Try
            ' The fixed categories go in first, and categories from the extended reports file are
            ' then merged in.
            cboCategory.Items.Clear()
            cboCategory.Items.Add("Contact")
            cboCategory.Items.Add("Company")
            cboCategory.Items.Add("Group")
            cboCategory.Items.Add("Opportunity")
            cboCategory.Items.Add("Activity")
            cboCategory.Items.Add("Note")
            cboCategory.Items.Add("History")
            cboCategory.Items.Add("Custom Tables")
            cboCategory.Items.Add("System")
            cboCategory.Items.Add("Sync Logs")
            '-------------------xml file now contains all the categories for the extended reports ------------------------'

            'Get custom categories from CustomReports Extended Properties xml file
            Dim CustomReports As New DataTable("CustomReports")

            ' The columns are declared before ReadXml so the file's rows load into this known
            ' shape; only the Category column is used below.
            CustomReports.Columns.Add("Category", GetType(String))
            CustomReports.Columns.Add("ReportName", GetType(String))
            CustomReports.Columns.Add("Description", GetType(String))
            CustomReports.Columns.Add("Author", GetType(String))
            CustomReports.Columns.Add("HideReportRunner", GetType(String))
            CustomReports.Columns.Add("Security", GetType(String))
            CustomReports.Columns.Add("Location", GetType(String))
            Dim FullPath As String = CurrentReportsFolder + "\Extended Reports Properties.xml"
            ' When the file is missing, the list holds just the fixed categories.
            If IO.File.Exists(FullPath) Then
                CustomReports.ReadXml(FullPath)
            End If

            For Each row As DataRow In CustomReports.Rows
                ' Contains stops a category that is already listed, whether fixed or from an
                ' earlier row, from being added twice.
                If Not cboCategory.Items.Contains(row.Item("Category")) Then
                    cboCategory.Items.Add(row.Item("Category"))
                End If
            Next

            ' Sorting happens after all items are in, so fixed and file categories end up in one
            ' alphabetical list. Contact is then selected, and the author box defaults to the
            ' current user name.
            cboCategory.Sorted = True
            cboCategory.SelectedItem = "Contact"
            txtAuthor.Text = CurrentUserName

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateParentTable")

        End Try
    End Sub

    Private Sub GridExReportTypes_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridExReportTypes.FormattingRow

        Try

            ' The image column's numbers, set in PopulateReportTypes, pick the icon for each row;
            ' for example, 3 (the 1-to-many Stepped row) gets the light purple image. A value not
            ' listed leaves the cell without an image.
            Select Case CStr(e.Row.Cells("image").Value).ToUpper
                Case "1"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_Orange.jpg")
                Case "2"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_Red.jpg")
                Case "3"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_LitePurple.jpg")
                Case "4"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_Lightblue.jpg")
                Case "5"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_blue.jpg")
                Case "6"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_PaleBlue.jpg")
                Case "7"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_Purple.jpg")
                Case "8"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_LightGreen.jpg")
                Case "9"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_Green.jpg")
                Case "10"
                    e.Row.Cells("image").Image = ImageListReportTypes.Images("Report_Create_yellow.jpg")
            End Select

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "GridExReportTypes.FormattingRow")

        End Try

    End Sub

    Private Sub PopulateReportTypes()

        Try

            Dim ReportTypes As New DataTable("ReportTypes")

            ' Each row pairs an icon number, turned into a picture by
            ' GridExReportTypes_FormattingRow, with the report type name shown to the user.
            ReportTypes.Columns.Add("Image", GetType(Integer))
            ReportTypes.Columns.Add("Type", GetType(String))

            Dim Row As DataRow = ReportTypes.NewRow
            Row.Item("Image") = 1
            Row.Item("Type") = "Standard Report"
            ReportTypes.Rows.Add(Row)

            Row = ReportTypes.NewRow
            Row.Item("Image") = 2
            Row.Item("Type") = "Label Report"
            ReportTypes.Rows.Add(Row)

            Row = ReportTypes.NewRow
            Row.Item("Image") = 3
            Row.Item("Type") = "1-to-many Stepped"
            ReportTypes.Rows.Add(Row)

            Row = ReportTypes.NewRow
            Row.Item("Image") = 4
            Row.Item("Type") = "1-to-many Grouped"
            ReportTypes.Rows.Add(Row)

            Row = ReportTypes.NewRow
            Row.Item("Image") = 5
            Row.Item("Type") = "1-to-many List"
            ReportTypes.Rows.Add(Row)

            Row = ReportTypes.NewRow
            Row.Item("Image") = 6
            Row.Item("Type") = "Form Style"
            ReportTypes.Rows.Add(Row)

            Row = ReportTypes.NewRow
            Row.Item("Image") = 7
            Row.Item("Type") = "Multi Column"
            ReportTypes.Rows.Add(Row)

            ' AcceptChanges marks the built rows as unchanged before the table is bound to the
            ' grid.
            ReportTypes.AcceptChanges()
            GridExReportTypes.DataSource = ReportTypes

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateReportTypes")

        End Try

    End Sub

    Private Sub PopulateParentTable(ByVal ParentTableName As String)
        Try
            ' ParentTableName is the table to select after the list is rebuilt. The list starts
            ' empty on every call, so repeated calls do not pile up entries.
            lstParentTable.Items.Clear()

            Dim ParentTables As New DataTable("PROVIDER_VIEWNAME")

            ' One query returns each view name once, sorted. Every name is stored in upper case,
            ' so later comparisons and selections work on upper-case text.
            ParentTables = Gallanex.Common.Reporting.Data.GetDataTable(CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")

            For Each row As DataRow In ParentTables.Rows

                ' With the checkbox ticked, every view is listed; otherwise the named system, sync
                ' and lookup views are dropped.
                If chkSystemTables.CheckState = CheckState.Checked Then
                    lstParentTable.Items.Add(row.Item("PROVIDER_VIEWNAME").ToString.ToUpper)
                Else
                    Dim ViewName As String = row.Item("PROVIDER_VIEWNAME").ToString.ToUpper
                    Select Case ViewName
                        Case "ACCESSOR"
                            Continue For
                        Case "ACT_COLUMNS"
                            Continue For
                        Case "ACT_DATABASE_CONFIG"
                            Continue For
                        Case "ACT_FOREIGN_KEYS"
                            Continue For
                        Case "ACT_LOCALSTRING"
                            Continue For
                        Case "ACT_PRIMARY_KEYS"
                            Continue For
                        Case "ACT_TABLES"
                            Continue For

                        Case "SYNC_DATABASE"
                            Continue For
                        Case "SYNC_DBMAP_INFORMATION"
                            Continue For
                        Case "SYNC_DBMAP_INFORMATION_HISTORY"
                            Continue For
                        Case "SYNC_DBMAP_SESSION"
                            Continue For
                        Case "SYNC_LOG_ADD"
                            Continue For
                        Case "SYNC_LOG_DELETE"
                            Continue For
                        Case "SYNC_LOG_EXCEPTION"
                            Continue For
                        Case "SYNC_LOG_FILE"
                            Continue For
                        Case "SYNC_LOG_UPDATE"
                            Continue For
                        Case "SYNC_SUBSCRIPTION"
                            Continue For
                        Case "SYNCSET"
                            Continue For
                        Case "SYNCSET_ACCESSOR"
                            Continue For

                        Case "ACTIVITY_TYPE"
                            Continue For
                        Case "TOOLKITEXTENDED_ACTV"
                            Continue For
                        Case "GALLANEX_RELATION"
                            Continue For
                        Case "HISTORY_TYPE"
                            Continue For
                        Case "LOGON_HISTORY"
                            Continue For
                        Case "MY_RECORD_CONTACT"
                            Continue For
                        Case "PICKLIST"
                            Continue For
                        Case "PICKLIST_ITEM"
                            Continue For
                        Case "PROCESS"
                            Continue For
                        Case "STAGE"
                            Continue For
                        Case "PRODUCT"
                            Continue For
                        Case "RESOURCE"
                            Continue For
                        Case "SECONDARY_CONTACT"
                            Continue For
                        Case "TEAM"
                            Continue For
                        Case "TEAM_USER"
                            Continue For
                        Case "USER"
                            Continue For
                        Case Else
                            ' Names starting with these prefixes are dropped too, but the bare
                            ' name is kept: a name beginning with CONTACT_ is hidden while CONTACT
                            ' itself stays in the list.
                            If ViewName.StartsWith("CONTACT_") Then Continue For
                            If ViewName.StartsWith("COMPANY_") Then Continue For
                            If ViewName.StartsWith("GROUP_") Then Continue For
                            If ViewName.StartsWith("OPPORTUNITY_") Then Continue For

                            Dim tmpstr As String = ""

                            lstParentTable.Items.Add(row.Item("PROVIDER_VIEWNAME").ToString.ToUpper)
                    End Select

                End If

            Next

            ' The requested name is upper-cased to match the stored entries, and an empty name
            ' falls back to CONTACT.
            If ParentTableName IsNot String.Empty Then
                lstParentTable.SelectedItem = ParentTableName.ToUpper
            Else
                lstParentTable.SelectedItem = "CONTACT"
            End If
        Catch exOLE As System.Data.OleDb.OleDbException
            ' Database errors get a dedicated dialog showing the failing query; if the user
            ' answers Yes, the exception and the query are sent by e-mail. Other errors are only
            ' logged.
            Dim frmAlert As New Gallanex.Common.Utilities.frmErrorACTOLEDB(exOLE, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME")
            If frmAlert.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes Then
                Gallanex.Common.Reporting.Email.SendEmailviaOutLookSQL(exOLE, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME")
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateParentTable")
        End Try
    End Sub

#End Region

#Region "Populate Child table chooser"

    Private Sub PopulateChildTables()
        Try
            ' The chosen-tables tree is rebuilt with one root node for the parent table. Its Name
            ' holds the table name, which UpdatePanels later reads from the flattened nodes to
            ' load field lists.
            lstChildrenSelected.Nodes.Clear()

            Dim t As New System.Windows.Forms.TreeNode(lstParentTable.Text)
            t.ImageKey = "Report"
            t.SelectedImageKey = "Report"
            t.Name = lstParentTable.Text
            t.Text = lstParentTable.Text
            lstChildrenSelected.Nodes.AddRange(New System.Windows.Forms.TreeNode() {t})
            lstChildrenSelected.EndUpdate()
            t.EnsureVisible()
            lstChildrenSelected.SelectedNode = t

            lstChildrenAvailable.Nodes.Clear()
            ' Every other table in the parent list becomes an available child, and the parent
            ' itself is left out by comparing text. This needs a selected parent; without one the
            ' ToString call throws and the error is logged.
            For Each Item As Object In lstParentTable.Items
                If lstParentTable.SelectedItem.ToString = Item.ToString Then
                Else
                    lstChildrenAvailable.Nodes.Add(Item.ToString)
                End If
            Next
            ' The available tree is sorted and left with no node selected.
            lstChildrenAvailable.Sorted = True
            lstChildrenAvailable.SelectedNode = Nothing

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateChildTables")

        End Try

    End Sub

#End Region

#Region "Populate Tables and Defaults Lists"

    Private Sub cboParentTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' Changing the parent table undoes every earlier choice. The chosen-tables tree and
            ' the selected field, sorting and grouping lists for the parent and all three child
            ' panels are cleared before the trees are rebuilt.
            lstChildrenSelected.Nodes.Clear()
            lbSelectedParentFields.Items.Clear()
            lbSelectedParentFieldsSorting.Items.Clear()
            lbSelectedParentFieldsGrouping.Items.Clear()
            lbSelectedChild1Fields.Items.Clear()
            lbSelectedChild1FieldsSorting.Items.Clear()
            lbSelectedChild1FieldsGrouping.Items.Clear()
            lbSelectedChild2Fields.Items.Clear()
            lbSelectedChild2FieldsSorting.Items.Clear()
            lbSelectedChild2FieldsGrouping.Items.Clear()
            lbSelectedChild3Fields.Items.Clear()
            lbSelectedChild3FieldsSorting.Items.Clear()
            lbSelectedChild3FieldsGrouping.Items.Clear()
            PopulateChildTables()
            PopulateDefaults()

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "cboParentTable_SelectedIndexChanged")

        End Try

    End Sub

    Private Sub PopulateDefaults()

        Try

            Dim ParentTable As Object = lstParentTable.SelectedItem

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateDefaults")

        End Try

    End Sub

    Private Sub uibtnNewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnNewGroup.Click
        Try
            ' Adds another top-level node named after the parent table to the chosen-tables tree
            ' and selects it, using the same image keys and Name as the root built in
            ' PopulateChildTables.
            Dim Child As New Windows.Forms.TreeNode(lstParentTable.Text)
            Child.ImageKey = "Report"
            Child.SelectedImageKey = "Report"
            Child.Name = lstParentTable.Text
            Child.Text = lstParentTable.Text
            lstChildrenSelected.Nodes.AddRange(New System.Windows.Forms.TreeNode() {Child})
            Child.EnsureVisible()
            lstChildrenSelected.SelectedNode = Child
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
