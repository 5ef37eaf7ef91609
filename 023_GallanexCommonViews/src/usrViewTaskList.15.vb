' Runs bulk actions on the rows selected in the activities grid of the task-list control. The
' actions replace or append groups, link activities to a project record or remove that link, and
' merge document templates. Most actions follow the same path: check that something is selected,
' show a modal chooser, show a progress form when more than five rows are selected, set a wait
' cursor, and loop over record rows. Each row's Act activity is read from its "ACTActivity" data
' column, and afterwards the list is refreshed with RefreshTaskListPlus. The shared oProgressBar
' field is reused by every action. The template menu builds commands whose TagString carries the
' file path that MergeDocument checks.
Imports System.Windows.Forms
Imports System.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Linq
Imports System.Runtime.InteropServices
Imports Act.UI.Selectors
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.Framework.ActRules
Imports Janus.Windows.CalendarCombo
Imports Act.Shared
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.Internal
Imports Act.Framework.Contacts
Imports Act.Framework.Events
Imports Act.Framework.Activities
Imports Act.Framework.ActiveX
Imports System.Globalization
Imports System.Threading
Imports Act.Global

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Sub-entity managers that callers inside the assembly assign. The project manager supplies
    ''' the entity name for the group chooser, and a Nothing value makes AttachToProjectUnattach ask
    ''' for a project table. The relation and extended managers are handed to
    ''' setActivityExtenedEntity during a merge.
    ''' </summary>
    Friend Property EntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Friend Property EntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Friend Property EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

#Region " EventProcedures Manage my group associations "

    ''' <summary>
    ''' Sets the groups of every selected activity, in either replace or append mode. The mode comes
    ''' from a combo box injected into the group chooser at run time. Each activity is saved with
    ''' Update before the list is refreshed.
    ''' </summary>
    Private Sub AttachToGroups()
        Try
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Passing Nothing as SelectedGroups opens the chooser with no groups preselected.
            Dim onlyGroups As Act.Framework.Groups.GroupList = Nothing

            Dim oSelectEntity As New frmSelectGroupCompany(HostFramework, EntityManagerProject.ManagedEntity.Name)
            oSelectEntity.SelectedGroups = onlyGroups
            oSelectEntity.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
            ' The combo is added to the chooser's own Controls collection at a fixed spot near its
            ' top. Its index decides the mode later in the loop: 0 replaces, 1 appends.
            Dim combo As New ComboBox()
            combo.DropDownStyle = ComboBoxStyle.DropDownList
            combo.Items.Add("Replace " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & " in selected rows")
            combo.Items.Add("Append " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & " to selected rows")
            oSelectEntity.Controls.Add(combo)
            combo.Location = New System.Drawing.Point(95, 2)
            combo.Size = New System.Drawing.Size(271, 21)
            ' Replace is the default, so pressing OK without touching the combo overwrites
            ' existing groups.
            combo.SelectedIndex = 0
            Dim oActivity As Act.Framework.Activities.Activity

            Dim Answer As DialogResult = oSelectEntity.ShowDialog
            If Answer = DialogResult.OK Then
                ' OK with an empty group list is refused here, so SetGroups is never called with
                ' no groups.
                If oSelectEntity.SelectedGroups.Count = 0 Then
                    MessageBox.Show("You must select at least one " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & ".", "Gallanex.UI.Impact.TaskList.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    oSelectEntity.Dispose()
                    Exit Sub
                End If
                ' The progress form only appears for larger batches: 8 selected rows show it with
                ' Maximum 8, while 5 rows run with just the wait cursor. Maximum counts every
                ' selected item, but only record rows step the bar.
                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v12: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Dim oldCursor As Cursor
                oldCursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                For Each item As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                    If item.RowType = RowType.Record Then
                        ' The Visible check keeps the loop from stepping a bar that was never
                        ' shown or has been closed.
                        If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()

                        ' The DataRow column holds the Act activity object itself. Rows without
                        ' one are skipped.
                        oActivity = item.GetRow.DataRow.Item("ACTActivity")
                        If Not oActivity Is Nothing Then
                            ' SetGroups swaps the whole group list in one call. The append path
                            ' adds each chosen group one at a time through AddGroupToActivity,
                            ' which keeps the groups already attached.
                            If combo.SelectedIndex = 0 Then
                                oActivity.SetGroups(oSelectEntity.SelectedGroups)
                            Else
                                For Each g As Act.Framework.Groups.Group In oSelectEntity.SelectedGroups
                                    Gallanex.Common.Classes.Activities.AddGroupToActivity(HostFramework, oActivity, g)
                                Next
                            End If
                            ' Both modes change the in-memory activity only until Update saves it.
                            oActivity.Update()
                        End If
                    End If
                Next
                ' The progress form is closed before the refresh, so RefreshTaskListPlus runs
                ' without the form on screen.
                If Not oProgressBar Is Nothing Then oProgressBar.Close()
                Cursor.Current = oldCursor
                RefreshTaskListPlus()
            End If
            oSelectEntity.Dispose()
        Catch ex As Exception
            ' On failure the progress form is closed and the cursor is reset to the default, not
            ' to the saved one, and the error is logged. Rows already updated keep their changes.
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            Cursor.Current = Cursors.Default
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachToGroups")
        End Try

    End Sub

#End Region

#Region "EventProcedures Manage my associations to a project (i.e. Timeslips) "

    ''' <summary>
    ''' Removes the project relation from every selected activity after a Yes/No confirmation. It
    ''' uses the same DeleteRelationRow call as the Abort branch of AttachToProject.
    ''' </summary>
    Friend Sub AttachToProjectUnattach()
        'attach time slips to act activities
        Try
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            ' A Nothing project manager means no project table is configured. Control then goes to
            ' the else branch, which opens the About screen instead.
            If Not EntityManagerProject Is Nothing Then
                Dim msg As String = "Unattach this activity?"
                ' The count includes every selected item, so 3 selected rows give "Unattach these
                ' 3 activities?" and a single row keeps the singular text.
                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 1 Then msg = "Unattach these " & usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString & " activities?"
                ' Button2 (No) is the default, so pressing Enter cancels the removal.
                Dim retValue As DialogResult = MessageBox.Show(msg, "I-Tasks/Activities", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If retValue = DialogResult.Yes Then

                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v12: Attaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If

                    Dim oldCursor As Cursor
                    oldCursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor

                    For Each item As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                        If item.RowType = RowType.Record Then
                            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                            Dim oactivity As Act.Framework.Activities.Activity = Nothing
                            oactivity = item.GetRow.DataRow.Item("ACTActivity")
                            If Not oactivity Is Nothing Then
                                ' OpenForDelete is passed explicitly, regardless of the control's
                                ' current data mode.
                                Gallanex.Common.Classes.CustomSubEntityRelations.DeleteRelationRow(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.OpenForDelete, oactivity)
                            End If
                        End If
                    Next
                    If Not oProgressBar Is Nothing Then oProgressBar.Close()
                    RefreshTaskListPlus()
                    Cursor.Current = oldCursor
                End If
            Else
                MessageBox.Show("Please select a custom table as your default project table.", "I-Calendar", MessageBoxButtons.OK)
                OpenAbout()

            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UnattachToParent")
        End Try
    End Sub

    ''' <summary>
    ''' Links the selected activities to a parent record picked in frmSelectEntityAndSubItem, or
    ''' removes the link. The dialog result chooses the branch: OK links, Abort unlinks, and any
    ''' other result changes nothing.
    ''' </summary>
    Friend Sub AttachToProject()
        'attach/unattach time slips to act activities
        Try
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim oItemPrefs As Gallanex.Common.Classes.Preferences_Impact = Nothing
            ' GallanexSupportFolder is joined with no separator, so it must carry its own trailing
            ' backslash for the "Gallanex.UI.Toolkit\" folder to resolve.
            oItemPrefs = New Gallanex.Common.Classes.Preferences_Impact(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath() & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", String.Empty, HostFramework.CurrentDatabase)
            ' The parent entity name offered in the chooser is read from the
            ' "AttachToParent.Entityname" preference in the toolkit folder built above.
            Dim frmSelect As New Gallanex.Common.Classes.frmSelectEntityAndSubItem(HostApplication, HostFramework, oItemPrefs, oItemPrefs.GetValue("AttachToParent.Entityname"), ApplicationMode)

            Dim retValue As DialogResult = DialogResult.None
            retValue = frmSelect.ShowDialog
            Select Case retValue
                Case DialogResult.OK
                    ' Only the chosen name is tested. An empty name means nothing was picked, and
                    ' the method exits before any row is touched.
                    If frmSelect.GetSelectedParentEntityName = String.Empty Then
                        MessageBox.Show("You must select at least one " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & ".", "Gallanex.UI.Impact.TaskList.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        frmSelect.Dispose()
                        Exit Sub
                    End If

                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v12: Attaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If
                    Dim oldCursor As Cursor
                    oldCursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor

                    For Each item As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                        If item.RowType = RowType.Record Then
                            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                            Dim oactivity As Act.Framework.Activities.Activity = Nothing
                            oactivity = item.GetRow.DataRow.Item("ACTActivity")
                            If Not oactivity Is Nothing Then
                                ' EntityDataMode here is the control's own member value, unlike
                                ' the explicit OpenForDelete used when removing. The parent ID is
                                ' passed as a string together with the parent name.
                                Gallanex.Common.Classes.CustomSubEntityRelations.setProjectSubEntity(HostFramework, EntityDataMode, oactivity, frmSelect.GetSelectedParentEntityID.ToString, frmSelect.GetSelectedParentEntityName)
                            End If
                        End If
                    Next
                    If Not oProgressBar Is Nothing Then oProgressBar.Close()
                    Cursor.Current = oldCursor
                    RefreshTaskListPlus()
                ' Abort removes the project relation from each selected activity, and has no
                ' empty-name check.
                Case DialogResult.Abort

                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v12: Unattaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If

                    Dim oldCursor As Cursor
                    oldCursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor

                    For Each item As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                        If item.RowType = RowType.Record Then
                            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                            Dim oactivity As Act.Framework.Activities.Activity = Nothing
                            oactivity = item.GetRow.DataRow.Item("ACTActivity")
                            If Not oactivity Is Nothing Then
                                Gallanex.Common.Classes.CustomSubEntityRelations.DeleteRelationRow(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.OpenForDelete, oactivity)
                            End If
                        End If
                    Next
                    If Not oProgressBar Is Nothing Then oProgressBar.Close()
                    Cursor.Current = oldCursor
                    RefreshTaskListPlus()
            End Select
            frmSelect.Dispose()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachToParent")
        End Try
    End Sub

#End Region

#Region " Manage Documents: available in the smartpane toolbar "

    ''' <summary>
    ''' Opens the document-manager dialog for the current selection. The rest of the work runs only
    ''' when that dialog returns OK.
    ''' </summary>
    Private Sub ManageDocuments()
        'display the manage document screen...mail merge, scan and save, zip email etc.
        Dim TableName As String = "DOCUMENT"
        Try
            ' The check runs before the dialog opens, so an empty selection never shows the
            ' document manager.
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list to merge into the template.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim oDialog As New Gallanex.Common.DocEngine.frmDialogDocumentmanager

            Dim Answer As DialogResult = oDialog.ShowDialog
            If Answer = DialogResult.OK Then

                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                    oProgressBar.Text = "I-Tasks/Activities: Merging"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Dim oldCursor As Cursor
                oldCursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                For Each item As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                    If item.RowType = RowType.Record Then
                    End If
                Next
                If Not oProgressBar Is Nothing Then oProgressBar.Close()
                Cursor.Current = oldCursor
                RefreshTaskListPlus()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ManagerDocuments")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a document from a template for each selected activity. The template path comes from
    ''' the clicked command's TagString, which mnuTemplates_popup sets. sType is "EMAIL" or "PRINT"
    ''' and only changes the prompts.
    ''' </summary>
    Friend Sub MergeDocument(ByVal sender As Object, ByVal e As CommandEventArgs, ByVal sType As String)
        Try

            ' A missing TagString or a file that no longer exists ends the method silently, with
            ' no message and no selection check.
            If Not e.Command.TagString Is Nothing Then
                If IO.File.Exists(e.Command.TagString) Then
                    If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                        MessageBox.Show("Please select a row from the list to merge into the template.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "I-Tasks/Activities: Merging"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If

                    Dim oldCursor As Cursor
                    oldCursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor
                    ' For EMAIL no question is asked. For PRINT the user's Yes sets the flag, and
                    ' a No leads to the closing confirmation message.
                    Dim bDontAsk As Boolean = False
                    If sType = "EMAIL" Then
                        bDontAsk = True
                    Else
                        ' This prompt appears after the progress form and wait cursor are already
                        ' set up for large selections.
                        Dim result As DialogResult = MessageBox.Show("Open documents after creating and attaching?", "I-Tasks/Activities", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If result = DialogResult.Yes Then
                            bDontAsk = True
                        End If
                    End If

                    For Each item As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                        If item.RowType = RowType.Record Then
                            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                            Dim oActivity As Act.Framework.Activities.Activity = Nothing

                            oActivity = item.GetRow.DataRow.Item("ACTActivity")
                            ' Gets or creates the extended sub-entity for the activity, using the
                            ' extended and relation managers held by the control.
                            Dim oXActivity As Gallanex.Common.Classes.CustomSubEntityGallanex = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, oActivity, EntityManagerExtended, EntityManagerRelation)
                            ' Each record row is printed through the document engine with a fixed
                            ' "EmailSubject" argument.
                            Gallanex.Common.DocEngine.Document.ActivityPrint(oActivity, Nothing, "", "EmailSubject")
                        End If
                    Next
                    If Not oProgressBar Is Nothing Then oProgressBar.Close()
                    Cursor.Current = oldCursor
                    ' Only a PRINT run where the user answered No ends with this message. EMAIL
                    ' runs and Yes answers finish without it.
                    If bDontAsk = False And sType <> "EMAIL" Then MessageBox.Show("Documents were created and attached.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeDocument")
        End Try
    End Sub


    ''' <summary>
    ''' Click handler wired at run time to each email template command. It forwards the command so
    ''' MergeDocument can read the template path.
    ''' </summary>
    Private Sub cmdMenuEmail_click(ByVal sender As Object, ByVal e As CommandEventArgs)
        Try

            MergeDocument(sender, e, "EMAIL")

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmdMenuEmail_click")
        End Try
    End Sub

    ''' <summary>
    ''' Click handler for the print template commands. It differs from the email handler only in the
    ''' "PRINT" type it passes.
    ''' </summary>
    Private Sub cmdMenuPrint_click(ByVal sender As Object, ByVal e As CommandEventArgs)
        Try

            MergeDocument(sender, e, "PRINT")

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmdMenuPrint_click")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the create and email template submenus each time the documents menu opens, from
    ''' files in the shared preference folder. If the folder is missing, the submenus keep what they
    ''' held before.
    ''' </summary>
    Private Sub mnuTemplates_popup(ByVal sender As Object, ByVal e As CommandEventArgs) Handles mnuDocuments.Popup

        If Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.PreferenceFolderShared) Then
            Dim sExtension As String = "*"
            Dim DefaultWordProcess As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            ' Only these two preference values select ACT templates (TPL). Any other value,
            ' including an empty one, falls back to Word documents (DOC).
            If DefaultWordProcess = "ACT! Word Processor" Or DefaultWordProcess = "ACT" Then
                sExtension = "TPL"
            Else 'Microsoft word
                sExtension = "DOC"
            End If

            Dim dir As New IO.DirectoryInfo(PreferencesTLP.PreferenceFolderShared)
            ' GetFiles searches only the top folder. With a three-letter extension the pattern
            ' also matches longer extensions, so "*.DOC" lists "Letter.docx" as well as
            ' "Letter.doc".
            Dim fisList As IO.FileInfo() = dir.GetFiles("*." & sExtension)
            ' Clearing first keeps repeated popups from stacking duplicate commands.
            mnuDocumentCreate.Commands.Clear()
            mnuDocumentEmail.Commands.Clear()

            For Each fis As IO.FileInfo In fisList
                'Print
                Dim cmd As New UICommand
                cmd.Text = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(fis.Name)
                cmd.TagString = fis.FullName
                ' A fresh GUID gives every command a unique key, so templates that share a display
                ' name do not collide.
                cmd.Key = System.Guid.NewGuid.ToString
                ' Names starting with "~" are left out of both menus, which hides temporary files
                ' such as those Word creates next to open documents.
                If fis.Name.Substring(0, 1) <> "~" Then
                    mnuDocumentCreate.Commands.Add(cmd)
                    AddHandler cmd.Click, AddressOf cmdMenuPrint_click
                End If
                'Email
                Dim cmdEmail As New UICommand
                cmdEmail.Text = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(fis.Name)
                cmdEmail.TagString = fis.FullName
                cmdEmail.Key = System.Guid.NewGuid.ToString
                If fis.Name.Substring(0, 1) <> "~" Then
                    mnuDocumentEmail.Commands.Add(cmdEmail)
                    AddHandler cmdEmail.Click, AddressOf cmdMenuEmail_click
                End If
            Next
        End If
    End Sub

#End Region

End Class
