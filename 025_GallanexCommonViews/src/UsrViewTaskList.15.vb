' Runs batch actions on the rows selected in the task-list activity grid: replacing or appending
' groups, linking activities to a parent project record or removing that link, and merging
' document templates. Most actions follow one pattern: reject an empty selection, get a choice
' from a modal dialog, show a progress form when more than five items are selected, switch to a
' wait cursor, and walk the selected Record rows. Each row's Activity is read from its
' "ACTActivity" data column, after which the cursor is restored and RefreshTaskListPlus reloads
' the grid. The progress form lives in the class field oProgressBar, which these methods share.
' Opening the Documents menu fills the create and email submenus from template files in the shared
' preference folder, storing each file's path in the command's TagString for MergeDocument to read
' when the command is clicked.
Imports System
Imports System.Data
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Attachments
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Shared
Imports Act.Framework.Base
Imports Act.UI
Imports Act.UI.MessageHandling
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.DocEngine
Imports System.IO


Partial Public Class UsrViewTaskList

    Inherits System.Windows.Forms.UserControl

#Region "Global Properties"

    ' EntityManagerRelation, EntityManagerExtended and EntityManagerProject are declared in usrViewTaskList.2.vb.
#End Region

#Region "Attachments and Relations and Docs"

    ''' <summary>
    ''' Applies the groups chosen in frmSelectGroupCompany to every selected activity row, either
    ''' replacing each activity's groups or adding to them, depending on a combo box placed on that
    ''' dialog. It exits with a message when no rows are selected or no group is chosen.
    ''' </summary>
    Private Sub AttachToGroups()
        Try
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim oGroupList As GroupList = Nothing
            ' The dialog is given the project entity's name from EntityManagerProject, so that
            ' manager must be set before this runs, or the Catch logs the failure.
            Dim FrmGroup As New frmSelectGroupCompany(Me.HostFramework, Me.EntityManagerProject.ManagedEntity.Name)
            FrmGroup.SelectedGroups = oGroupList
            FrmGroup.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups

            ' The combo is built and placed on the dialog at (95,2) before it is shown, and its
            ' index is read after the dialog closes: 0 means replace and 1 means append. Index 0
            ' is preselected, so replace is the default.
            Dim cmb As New ComboBox
            cmb.DropDownStyle = ComboBoxStyle.DropDownList
            cmb.Items.Add("Replace " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & " in selected rows")
            cmb.Items.Add("Append " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & " to selected rows")

            FrmGroup.Controls.Add(cmb)
            cmb.Location = New System.Drawing.Point(95, 2)
            cmb.Size = New System.Drawing.Size(271, 21)
            cmb.SelectedIndex = 0

            If FrmGroup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Prevent Null.  
                If FrmGroup.SelectedGroups.Count = 0 Then
                    MessageBox.Show("You must select at least one " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & ".", "Gallanex.UI.Impact.TaskList.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    FrmGroup.Dispose()
                    Exit Sub
                Else
                    ' A progress form is only made for more than five selected items; for example,
                    ' 6 selections give a bar with Maximum 6. The maximum counts every selected
                    ' item, while the loop steps only for Record rows, so the bar can end short
                    ' when other row types are in the selection.
                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v5: Attaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If
                    ' The cursor is saved so it can be restored after the loop; the Catch cannot
                    ' see this local and falls back to the default cursor instead.
                    Dim CurrentCursor As Cursor = Windows.Forms.Cursor.Current
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                    For Each Row As Janus.Windows.GridEX.GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                        If Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                            ' oProgressBar is a class field that still holds the form from an
                            ' earlier batch after Close, so the Visible test keeps a small batch
                            ' from stepping an old, closed bar.
                            If Not oProgressBar Is Nothing Then If oProgressBar.Visible = True Then oProgressBar.ProgressBar1.PerformStep()
                            Dim objACT As Activity = Nothing
                            'Handle Grid Level Errors (if the activity has been shadowed, the grid will not find this row.
                            'Therefore the object will be null, and we skip it
                            objACT = CType(Row.GetRow.DataRow.item("ACTActivity"), Activity)
                            If Not objACT Is Nothing Then
                                ' SetGroups swaps the activity's whole group list for the
                                ' selection, while the append path adds each chosen group one at a
                                ' time through the shared helper and leaves existing groups in
                                ' place.
                                If cmb.SelectedIndex = 0 Then
                                    objACT.SetGroups(FrmGroup.SelectedGroups)
                                Else
                                    'Loop thru selected, attaching them
                                    For Each oGroup As Group In FrmGroup.SelectedGroups
                                        Gallanex.Common.Classes.Activities.AddGroupToActivity(Me.HostFramework, objACT, oGroup)
                                    Next
                                End If
                                ' Update writes the group change for this activity before the loop
                                ' moves to the next row.
                                objACT.Update()
                            End If

                        End If

                    Next
                    If Not oProgressBar Is Nothing Then Me.oProgressBar.Close()
                    System.Windows.Forms.Cursor.Current = CurrentCursor
                    ' The grid is reloaded only once, after all rows are processed, so the new
                    ' group membership appears.
                    Me.RefreshTaskListPlus()
                End If
            End If
            FrmGroup.Dispose()

        Catch ex As Exception
            ' Only the progress form and cursor are put back here; the error is logged rather than
            ' shown to the user.
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            LogError.Write(ex, "AttachToGroups")
        End Try

    End Sub

    ''' <summary>
    ''' Removes the project relation from each selected activity after a Yes/No confirmation whose
    ''' default button is No. It needs EntityManagerProject; when that is missing, the user is told
    ''' to choose a project table and OpenAbout is called instead.
    ''' </summary>
    Friend Sub AttachToProjectUnattach()
        Try
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else 'if one or more selected then continue
                If Not EntityManagerProject Is Nothing Then

                    Dim sHeading = "Unattach this activity?"
                    ' The heading wording follows the count; for example, three selected rows give
                    ' "Unattach these 3 activities?".
                    If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count > 1 Then
                        sHeading = "Unattach these " & Me.usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString & " activities?"
                    End If
                    If MessageBox.Show(sHeading, "Impact - Task List Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                            oProgressBar = New frmProgressBar
                            oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v5: Attaching"
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        End If

                        Dim CurrentCursor As Cursor = Windows.Forms.Cursor.Current
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        For Each Row As Janus.Windows.GridEX.GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                            If Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                                If Not oProgressBar Is Nothing Then If oProgressBar.Visible = True Then oProgressBar.ProgressBar1.PerformStep()
                                Dim objACT As Activity = Nothing
                                objACT = CType(Row.GetRow.DataRow.item("ACTActivity"), Activity)

                                If Not objACT Is Nothing Then
                                    ' The relation row is deleted using the Separate data mode,
                                    ' whatever the control's own EntityDataMode is. Rows whose
                                    ' activity cell is empty are skipped.
                                    Gallanex.Common.Classes.CustomSubEntityRelations.DeleteRelationRow(Me.HostFramework, GallanexEnumorators.EntityDataMode.Separate, objACT)
                                End If

                            End If

                        Next
                        If Not oProgressBar Is Nothing Then Me.oProgressBar.Close()
                        ' Refresh happens before the cursor is restored, so the wait cursor stays
                        ' up while the grid reloads.
                        Me.RefreshTaskListPlus()

                        System.Windows.Forms.Cursor.Current = CurrentCursor
                    End If

                Else
                    MessageBox.Show("Please select a custom table as your default project table.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
                    OpenAbout()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "UnattachToParent")
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a parent record in frmSelectEntityAndSubItem and links each selected
    ''' activity to it, or, when the dialog returns Abort, removes that link instead. Any other
    ''' result does nothing beyond disposing the dialog.
    ''' </summary>
    Friend Sub AttachToProject()

        Try
            If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'Get UI preference for the associated parent entity.
            Dim prefs As Gallanex.Common.Classes.Preferences_Impact = Nothing
            ' Preferences are loaded from the Gallanex Impact V5 toolkit folder under the user's
            ' Personal folder, for the current database. The stored AttachToParent.Entityname
            ' value picks the entity the dialog opens with.
            Dim preferencesStartupPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"
            prefs = New Gallanex.Common.Classes.Preferences_Impact(preferencesStartupPath, String.Empty, HostFramework.CurrentDatabase)

            Dim frmSelectEntity As New Gallanex.Common.Classes.frmSelectEntityAndSubItem(Me.HostApplication, Me.HostFramework, prefs, prefs.GetValue("AttachToParent.Entityname"), GallanexEnumorators.ApplicationMode.Runtime)
            Dim SelectedResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.None
            SelectedResult = frmSelectEntity.ShowDialog()

            Select Case SelectedResult
                Case DialogResult.OK
                    'Prevent Null.  
                    'Do nothing, without a parent you cannot attach to Project.
                    If frmSelectEntity.GetSelectedParentEntityName() = String.Empty Then
                        ' An empty parent name means no record was picked. The dialog is disposed
                        ' here because the method exits before the Dispose at the end.
                        MessageBox.Show("You must select at least one " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & ".", "Gallanex.UI.Impact.TaskList.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        frmSelectEntity.Dispose()
                        Exit Sub
                    Else
                        If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                            oProgressBar = New frmProgressBar
                            oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v5: Attaching"
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        End If
                        Dim CurrentCursor As Cursor = Windows.Forms.Cursor.Current
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        For Each Row As Janus.Windows.GridEX.GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                            If Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                                If Not oProgressBar Is Nothing Then If oProgressBar.Visible = True Then oProgressBar.ProgressBar1.PerformStep()
                                Dim objACT As Activity = Nothing
                                'Handle Grid Level Errors (if the activity has been shadowed, the grid will not find this row.
                                'Therefore the object will be null, and we skip it
                                objACT = CType(Row.GetRow.DataRow.item("ACTActivity"), Activity)
                                If Not objACT Is Nothing Then
                                    ' The parent's ID is passed as a string together with its
                                    ' name, and the control's own EntityDataMode decides how the
                                    ' relation is stored.
                                    Gallanex.Common.Classes.CustomSubEntityRelations.setProjectSubEntity(HostFramework, Me.EntityDataMode, objACT, frmSelectEntity.GetSelectedParentEntityID().ToString(), frmSelectEntity.GetSelectedParentEntityName())
                                End If
                            End If

                        Next
                        If Not oProgressBar Is Nothing Then Me.oProgressBar.Close()
                        System.Windows.Forms.Cursor.Current = CurrentCursor
                        Me.RefreshTaskListPlus()
                    End If
                ' The dialog returns Abort from its unattach button. The project relation is
                ' then removed from each row's activity. Unlike the OK branch, there is no check
                ' for an empty name here.
                Case DialogResult.Abort 'Ignore Button
                    'Unattach From Parent Button
                    If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v5: Unattaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If
                    Dim CurrentCursor As Cursor = Windows.Forms.Cursor.Current
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                    For Each Row As Janus.Windows.GridEX.GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                        If Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                            If Not oProgressBar Is Nothing Then If oProgressBar.Visible = True Then oProgressBar.ProgressBar1.PerformStep()
                            Dim objACT As Activity = Nothing
                            objACT = CType(Row.GetRow.DataRow.item("ACTActivity"), Activity)
                            If Not objACT Is Nothing Then
                                Gallanex.Common.Classes.CustomSubEntityRelations.DeleteRelationRow(Me.HostFramework, GallanexEnumorators.EntityDataMode.Separate, objACT)
                            End If
                        End If
                    Next
                    If Not oProgressBar Is Nothing Then Me.oProgressBar.Close()
                    System.Windows.Forms.Cursor.Current = CurrentCursor
                    Me.RefreshTaskListPlus()
            End Select
            ' Reached after OK, Abort or any other result such as Cancel; only the empty-name path
            ' disposes the dialog earlier.
            frmSelectEntity.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "AttachToParent")
        End Try

    End Sub


    ''' <summary>
    ''' Shows the document manager dialog; when it returns OK, the usual progress form and wait
    ''' cursor wrap a pass over the selection, and then the grid is reloaded. Any other result
    ''' leaves the list untouched.
    ''' </summary>
    Private Sub ManageDocuments()
        Dim sType As String = "DOCUMENT"
        Try

            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list to merge into the template.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim oFrmManageDocs As New frmDialogDocumentmanager

            If oFrmManageDocs.ShowDialog() = DialogResult.OK Then
                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New frmProgressBar
                    oProgressBar.Text = "Impact - Task List Plus: Merging"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Dim CurrentCursor As Cursor = Windows.Forms.Cursor.Current
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                For Each Row As Janus.Windows.GridEX.GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                    If Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                    End If
                Next

                If Not oProgressBar Is Nothing Then oProgressBar.Close()
                System.Windows.Forms.Cursor.Current = CurrentCursor

                Me.RefreshTaskListPlus()
                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "ManagerDocuments")
        End Try
    End Sub

    ''' <summary>
    ''' Merges the template whose path is in the clicked command's TagString with each selected
    ''' activity. sType is "EMAIL" or "PRINT", passed by the two menu handlers. Nothing happens, and
    ''' no message is shown, when the tag is Nothing or the file does not exist.
    ''' </summary>
    Friend Sub MergeDocument(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs, ByVal sType As String)

        Try

            Dim bAlerts As Boolean
            If Not e.Command.TagString Is Nothing Then
                If System.IO.File.Exists(e.Command.TagString) Then

                    ' The selection check comes after the file check, so a missing template exits
                    ' silently even when no rows are selected.
                    If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                        MessageBox.Show("Please select a row from the list to merge into the template.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New frmProgressBar
                        oProgressBar.Text = "Impact - Task List Plus: Merging"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If

                    Dim CurrentCursor As Cursor = Windows.Forms.Cursor.Current
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                    ' bAlerts ends True for email without asking; for print it is True only when
                    ' the user answers Yes. The question is asked after the progress form and wait
                    ' cursor are already up.
                    bAlerts = False
                    If sType = "EMAIL" Then
                        bAlerts = True
                    ElseIf MessageBox.Show("Open documents after creating and attaching?", "Impact - Task List Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        bAlerts = True
                    End If

                    For Each Row As Janus.Windows.GridEX.GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                        If Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                            If Not oProgressBar Is Nothing Then If oProgressBar.Visible = True Then oProgressBar.ProgressBar1.PerformStep()
                            Dim objACT As Activity = Nothing
                            objACT = CType(Row.GetRow.DataRow.item("ACTActivity"), Activity)
                            ' The extended sub-entity is built for each activity with the
                            ' control's extended and relation entity managers before the activity
                            ' is passed to the document engine.
                            Dim oSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(Me.HostApplication, HostFramework, Me.EntityDataMode, objACT, EntityManagerExtended, EntityManagerRelation)

                            Gallanex.Common.DocEngine.Document.ActivityPrint(objACT, Nothing, "", "EmailSubject")

                        End If
                    Next
                    If Not oProgressBar Is Nothing Then oProgressBar.Close()
                    System.Windows.Forms.Cursor.Current = CurrentCursor

                    ' The closing message shows only for a print merge where the user answered No,
                    ' since email always sets bAlerts to True.
                    If (bAlerts = False) And (sType <> "EMAIL") Then
                        MessageBox.Show("Documents were created and attached.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeDocument")
        End Try

    End Sub

    ''' <summary>
    ''' Email submenu click handler, attached to each template command in mnuTemplates_popup; an
    ''' exception that escapes the merge is caught here and logged under this handler's name.
    ''' </summary>
    Private Sub cmdMenuEmail_click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            MergeDocument(sender, e, "EMAIL")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmdMenuEmail_click")
        End Try

    End Sub

    ''' <summary>
    ''' Print submenu handler, attached to each create command the same way. It passes "PRINT", so
    ''' MergeDocument asks whether to open the documents.
    ''' </summary>
    Private Sub cmdMenuPrint_click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            MergeDocument(sender, e, "PRINT")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmdMenuPrint_click")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both document submenus each time the Documents menu opens, from the template files
    ''' in the shared preference folder. If that folder does not exist, the submenus are left as
    ''' they were.
    ''' </summary>
    Private Sub mnuTemplates_popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuDocuments.Popup

        Dim oFolder As System.IO.DirectoryInfo
        Dim oFileInfo As System.IO.FileInfo
        Dim ofiles() As System.IO.FileInfo

        Dim fileExtensionDoc As String = "*"
        Dim fileExtensionProcessor As String

        If Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.PreferenceFolderShared) Then
            ' The user's default word processor picks the extension: "ACT! Word Processor" or
            ' "ACT" lists .TPL templates, and any other value lists .DOC. On Windows a
            ' three-letter pattern such as *.DOC also matches longer extensions like .docx.
            fileExtensionProcessor = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            If fileExtensionProcessor = "ACT! Word Processor" Or fileExtensionProcessor = "ACT" Then
                fileExtensionDoc = "TPL"
            Else
                fileExtensionDoc = "DOC"
            End If

            oFolder = New DirectoryInfo(PreferencesTLP.PreferenceFolderShared)
            ofiles = oFolder.GetFiles("*." & fileExtensionDoc)

            ' Clearing both submenus first keeps repeated popups from stacking duplicate entries.
            Me.mnuDocumentCreate.Commands.Clear()
            Me.mnuDocumentEmail.Commands.Clear()

            For Each oFileInfo In ofiles

                'set Print Menu Item
                Dim addMenuItemCreate As New Janus.Windows.UI.CommandBars.UICommand()
                addMenuItemCreate.Text = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(oFileInfo.Name)
                addMenuItemCreate.TagString = oFileInfo.FullName 'Used to store the FileLocation
                ' Each command gets a fresh GUID key, so keys never collide, even for the two
                ' commands made from one file.
                addMenuItemCreate.Key = System.Guid.NewGuid.ToString
                'Ignore all template ~ files
                If oFileInfo.Name.Substring(0, 1) <> "~" Then
                    Me.mnuDocumentCreate.Commands.Add(addMenuItemCreate)
                    AddHandler addMenuItemCreate.Click, AddressOf cmdMenuPrint_click
                End If

                'set Email Menu Item
                Dim emailMenuItem As New Janus.Windows.UI.CommandBars.UICommand()
                ' The email command mirrors the create command but is wired to cmdMenuEmail_click;
                ' its TagString path is what MergeDocument checks with File.Exists before merging.
                emailMenuItem.Text = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(oFileInfo.Name)
                emailMenuItem.TagString = oFileInfo.FullName 'Used to store the FileLocation
                emailMenuItem.Key = System.Guid.NewGuid.ToString
                'Ignore all template ~ files
                If oFileInfo.Name.Substring(0, 1) <> "~" Then
                    Me.mnuDocumentEmail.Commands.Add(emailMenuItem)
                    AddHandler emailMenuItem.Click, AddressOf cmdMenuEmail_click
                End If
            Next
        End If

    End Sub

#End Region

End Class
