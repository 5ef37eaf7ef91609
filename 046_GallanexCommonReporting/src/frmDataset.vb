' Lets the user choose which provider views a report draws its data from, arranged as groups in a
' tree. The constructor stores the report and fills lstChildrenAvailable with view names read from
' ACT_COLUMNS through the report's connection string. The add, remove and move buttons then edit
' the lstChildrenSelected tree. The report's type decides whether an added view nests under the
' selected node or sits one level below its group with duplicates refused. Only the tree controls
' are changed here; nothing is written back to the report.
Imports Gallanex.Common.Utilities
Public Class frmDataset
    ''' <summary>
    ''' Supplies the connection string, the dataset string and the report type, so it must be set
    ''' before any loading or button handling runs.
    ''' </summary>
    Dim Report As Gallanex.ReportDesigner.XtraReportACT
    Dim CurrentConnectionString As String

    Public Sub New(ByVal Report As Gallanex.ReportDesigner.XtraReportACT)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.CurrentConnectionString = CurrentConnectionString
        Me.Report = Report
        PopulateTables()
        RefreshDataset()
    End Sub

    Private Sub PopulateTables()
        ' Clearing first lets the list be rebuilt without leaving duplicate entries; the check box
        ' state is read once per row.
        Try
            lstChildrenAvailable.Nodes.Clear()


            Dim TABLE_VIEW As New DataTable("PROVIDER_VIEWNAME")
            ' The empty table built above is replaced by the query result, which has one row per
            ' distinct view name, sorted by name.
            TABLE_VIEW = Data.GetDataTable(Report.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
            For Each row As DataRow In TABLE_VIEW.Rows

                'added to allow system tables to be removed
                If chkSystemTables.CheckState = CheckState.Checked Then
                    lstChildrenAvailable.Nodes.Add(row.Item("PROVIDER_VIEWNAME").ToString.ToUpper)
                Else
                    ' Names are compared in upper case, so the exclusion list matches regardless
                    ' of how the database cases them; a listed name skips straight to the next
                    ' row.
                    Select Case row.Item("PROVIDER_VIEWNAME").ToString.ToUpper
                        Case "ACCESSOR", _
                        "ACT_COLUMNS", _
                        "ACT_DATABASE_CONFIG", _
                        "ACT_FOREIGN_KEYS", _
                        "ACT_LOCALSTRING", _
                        "ACT_PRIMARY_KEYS", _
                        "ACT_TABLES", _
                        "SYNC_DATABASE", _
                        "SYNC_DBMAP_INFORMATION", _
                        "SYNC_DBMAP_INFORMATION_HISTORY", _
                        "SYNC_DBMAP_SESSION", _
                        "SYNC_LOG_ADD", _
                        "SYNC_LOG_DELETE", _
                        "SYNC_LOG_EXCEPTION", _
                        "SYNC_LOG_FILE", _
                        "SYNC_LOG_UPDATE", _
                        "SYNC_SUBSCRIPTION", _
                        "SYNCSET", _
                        "SYNCSET_ACCESSOR", _
                        "ACTIVITY_TYPE", _
                        "TOOLKITEXTENDED_ACTV", _
                        "GALLANEX_RELATION", _
                        "HISTORY_TYPE", _
                        "LOGON_HISTORY", _
                        "MY_RECORD_CONTACT", _
                        "PICKLIST", _
                        "PICKLIST_ITEM", _
                        "PROCESS", _
                        "STAGE", _
                        "PRODUCT", _
                        "RESOURCE", _
                        "SECONDARY_CONTACT", _
                        "TEAM", _
                        "TEAM_USER", _
                        "USER"
                            Continue For
                        Case Else
                            Dim VPName As String = ""
                            ' Whole families of views are hidden by prefix, for example
                            ' CONTACT_EMAIL is skipped while CONTACTS is kept because it lacks the
                            ' underscore.
                            If row.Item("PROVIDER_VIEWNAME").ToString.ToUpper.StartsWith("CONTACT_") Then Continue For
                            If row.Item("PROVIDER_VIEWNAME").ToString.ToUpper.StartsWith("COMPANY_") Then Continue For

                            If row.Item("PROVIDER_VIEWNAME").ToString.ToUpper.StartsWith("GROUP_") Then Continue For
                            If row.Item("PROVIDER_VIEWNAME").ToString.ToUpper.StartsWith("OPPORTUNITY_") Then Continue For

                            lstChildrenAvailable.Nodes.Add(row.Item("PROVIDER_VIEWNAME").ToString.ToUpper)

                    End Select
                End If

            Next row
            Exit Sub
        Catch SQLException As OleDb.OleDbException
            ' A database failure shows the failing SQL in an error dialog, and answering Yes mails
            ' the exception and statement through Outlook; any other error is only logged.
            Dim Err As New Utilities.frmErrorACTOLEDB(SQLException, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME")
            If Err.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes Then Email.SendEmailviaOutLookSQL(SQLException, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME")
        Catch EX As Exception
            Utilities.LogError.Write(EX, "PopulateTables")
        End Try
    End Sub

    Private Sub RefreshDataset()
        Dim strDataSet() As String = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
        For i As Integer = 0 To strDataSet.Length - 1
            Dim TableInfo As New TableInfoClass(strDataSet(i))
        Next i
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try

            ' Throws if nothing is selected in the available list; the catch below logs it and
            ' nothing is added.
            Dim vpNodeChild As New TreeNode(lstChildrenAvailable.SelectedNode.Text)
            vpNodeChild.ImageKey = "Relationship"
            vpNodeChild.SelectedImageKey = "Relationship"
            vpNodeChild.Name = lstChildrenAvailable.SelectedNode.Text
            vpNodeChild.Text = lstChildrenAvailable.SelectedNode.Text

            Dim vpNodeSelected As TreeNode = lstChildrenSelected.SelectedNode

            ' A view can only be added beneath an existing node, so an empty selection in the
            ' selected tree stops here.
            If vpNodeSelected Is Nothing Then
                MessageBox.Show("Please add a group for this table", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Only the directly selected node is compared by name, so a view can still appear
            ' deeper in its own branch.
            If vpNodeSelected.Name = vpNodeChild.Name Then
                MessageBox.Show(vpNodeChild.Name & " can not be a child of itself", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ' Stepped reports nest the new view under whatever node is selected, which allows
                ' chains of any depth without a duplicate check.
                If Report.ReportType = ExportOptions.ReportType.Stepped1toMany Then
                    vpNodeSelected.Nodes.Add(vpNodeChild)
                    vpNodeChild.EnsureVisible()
                    lstChildrenSelected.SelectedNode = vpNodeChild
                Else

                    Dim AlreadyAdded As Boolean = False
                    ' Selecting a child climbs one level to its parent, so other report types add
                    ' views beside it rather than beneath it.
                    If Not vpNodeSelected.Parent Is Nothing Then vpNodeSelected = vpNodeSelected.Parent
                    ' Duplicates are found by display text among the group's direct children; an
                    ' existing match is revealed and selected instead of adding a second copy.
                    For Each vpChild As TreeNode In vpNodeSelected.Nodes
                        If vpChild.Text = vpNodeChild.Text Then
                            AlreadyAdded = True
                            MessageBox.Show(vpNodeChild.Name & " is already in this group.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            vpChild.EnsureVisible()
                            lstChildrenSelected.SelectedNode = vpChild
                        End If

                    Next
                    If Not AlreadyAdded Then
                        vpNodeSelected.Nodes.Add(vpNodeChild)
                        vpNodeChild.EnsureVisible()
                        lstChildrenSelected.SelectedNode = vpNodeChild
                    End If
                End If
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            ' The warning appears only when the tree has exactly one top-level node and that node
            ' is the one selected, so children of the last group can still be removed. And
            ' evaluates both sides, so an empty selection throws and is logged.
            If lstChildrenSelected.Nodes.Count = 1 And lstChildrenSelected.SelectedNode.Parent Is Nothing Then
                MessageBox.Show(" Report must have at least one group.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                lstChildrenSelected.Nodes.Remove(lstChildrenSelected.SelectedNode)
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub


    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim vpNode As TreeNode = lstChildrenSelected.SelectedNode
            If vpNode.PrevNode IsNot Nothing Then
                ' A clone is inserted before the previous sibling, which pushes the original down
                ' one place before it is removed. For example, a node at index 2 is cloned into
                ' index 1, the original shifts to 3 and is deleted.
                If vpNode.Parent Is Nothing Then lstChildrenSelected.Nodes.Insert(vpNode.Index - 1, vpNode.Clone) Else vpNode.Parent.Nodes.Insert(vpNode.Index - 1, vpNode.Clone)
                vpNode.Remove()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim vpNode As TreeNode = lstChildrenSelected.SelectedNode
            If vpNode.NextNode IsNot Nothing Then
                ' Index + 2 is used because the original is still present when the clone goes in.
                ' For a node at index 1 with a sibling at 2, the clone lands at 3 and removing the
                ' original leaves it at 2.
                If vpNode.Parent Is Nothing Then lstChildrenSelected.Nodes.Insert(vpNode.Index + 2, vpNode.Clone) Else vpNode.Parent.Nodes.Insert(vpNode.Index + 2, vpNode.Clone)
                vpNode.Remove()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

End Class
