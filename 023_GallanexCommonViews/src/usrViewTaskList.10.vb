' Runs the command-bar menu actions of an activity task-list control: editing or viewing an
' activity, opening its parent sub-entity, clearing, unclearing or erasing activities, building
' lookups, printing, merging a template, arranging grid columns and enabling every row of a rule
' list. Each action reads rows of usrGridEXActivities.GridExActivities and takes the Activity
' object from the row's "ACTActivity" column, or its GUID from "ACTIVITY ActivityId". It passes
' these to helpers in Classes.Activities and then reloads the grid through RefreshTaskList or
' RefreshTaskListPlus. Clearing calls RemoveHostAppplicationHandlers before changing activities
' and AddHostAppplicationHandlers afterwards. Several handlers share one order for picking the
' edit style: the style set for the activity type, then a wizard override in Activities or
' Timeless view mode, then an OM override while Ctrl and Alt are held.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.ContactAccessors
Imports Act.Framework.ACTProfiles
Imports Act.Framework.Common
Imports Act.Framework.Groups
Imports Act.Framework.UserAccessors
Imports Act.Shared.Collections
Imports Act.UI.Collections
Imports Act.UI.CollectionObjects
Imports Act.UI.Common
Imports Act.UI.Core

Imports Act.UI
Imports Act.UI.Controls

Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Constants
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx

Imports Gallanex.Common.Toolkit

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars

Imports System.Drawing.Printing
Imports Janus.Windows
Imports System.IO
Imports Act.UI.RuntimeCustomizing
Imports Act.UI.Extensions
Imports Act.Framework.Extensions
Partial Public Class UsrViewTaskList : Inherits UserControl

  ''' <summary>
  ''' In Activities or Timeless mode the edit, view and clear commands force the wizard edit style;
  ''' the value is also passed on when a parent sub-entity is opened.
  ''' </summary>
  Public Property EntityViewMode As Utilities.GallanexEnumorators.EntityViewMode
  ''' <summary>
  ''' Used here only as an argument to SubEntityItemEdit when a parent sub-entity is opened.
  ''' </summary>
  Public Property EntityTabMode As Utilities.GallanexEnumorators.EntityTabMode

#Region " Managed Entities"

#Region " Managers"

  ''' <summary>
  ''' Passed to EditActivity, and used with the project manager to find the project sub-entity an
  ''' activity is linked to.
  ''' </summary>
  Friend Property EntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
  ''' <summary>
  ''' Passed to EditActivity by both the edit and the view-details handlers.
  ''' </summary>
  Friend Property EntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
  ''' <summary>
  ''' Used to find and open an activity's parent sub-entity; its ManagedEntity.DisplayName names
  ''' that entity in the "not attached" message.
  ''' </summary>
  Friend Property EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)


#End Region

#End Region

#Region " Declarations"

#End Region

#Region " GridEX Shared "

#End Region

#Region "GridEX Prioirites"


#End Region

#Region " GRIDEX Taskss"


#Region " GridEX Date Range "

#End Region

#Region " GridEX Options "

#End Region

#Region " GridEX Avail Users "

#End Region


#End Region

#Region " ContextMenu Columns "

#End Region

#Region " GridEX Color Rules"


#End Region


#Region " Menu- GridExActivities"

#Region "Edit "

  ''' <summary>
  ''' Opens the activity on the focused grid row (GridExActivities.Row, not the selection) in its
  ''' chosen edit style, then reloads the list; exceptions are logged rather than shown.
  ''' </summary>
  Private Sub mnuEdit_Click(ByVal sender As Object, _
                            ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit.Click
    Try
      ' If 1 selected do some work
      ' Do some campaign security checks 
      If usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow IsNot Nothing Then
        Dim oActivity As Activity
        ' The column holds the Activity object itself, so an empty value gets a warning and the
        ' method stops before any edit.
        oActivity = usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.item("ACTActivity")
        If oActivity Is Nothing Then
          MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Warning)
          Exit Sub
        End If

        ' Edit single campaign selected only- check if campaign should be edited in OM or wizard or A10?
        Cursor.Current = Cursors.WaitCursor
        ' Precedence of the edit style, last write wins: type setting, then view mode, then
        ' Ctrl+Alt. For example, in Activities mode with Ctrl+Alt held the result is OM.
        Dim oEditStyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(odsTypesEditForms, oActivity.TypeName)
        If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Activities Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Timeless Then
          oEditStyle = Classes.Activities.EditStyle.wizard
        End If
        If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
          oEditStyle = Classes.Activities.EditStyle.OM
        End If
        ' The fifth argument is False here; the view-details handler passes True with the same
        ' other arguments.
        Classes.Activities.EditActivity(HostApplication, HostFramework, Me.EntityDataMode, oActivity, False, oEditStyle, Me.EntityManagerExtended, Me.EntityManagerRelation)

        'After editing - refresh the data (if possible?)
        RefreshTaskList()
      End If
    Catch ex As Exception
      LogError.Write(ex, "GridEX_Tasks_DoubleClick")
    End Try
  End Sub

  ''' <summary>
  ''' Follows the same steps as mnuEdit_Click, but passes True as EditActivity's fifth argument and
  ''' has no Try block, so an exception is not caught in this method.
  ''' </summary>
  Private Sub mnuACT_ViewDetails_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_ViewDetails.Click

    If usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow IsNot Nothing Then
      Dim oActivity As Activity
      oActivity = usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.item("ACTActivity")
      If oActivity Is Nothing Then
        MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Sub
      End If

      ' View campaign selected only- check if campaign should be edited in OM or wizard or A10
      Dim blnReadOnlyMode As Boolean = False
      Cursor.Current = Cursors.WaitCursor
      ' Same edit-style precedence as the edit handler: type setting, then the view-mode wizard
      ' override, then Ctrl+Alt for OM.
      Dim oEditStyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(odsTypesEditForms, oActivity.TypeName)
      If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Activities Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Timeless Then
        oEditStyle = Classes.Activities.EditStyle.wizard
      End If
      If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
        oEditStyle = Classes.Activities.EditStyle.OM
      End If
      Classes.Activities.EditActivity(HostApplication, HostFramework, Me.EntityDataMode, oActivity, True, oEditStyle, Me.EntityManagerExtended, Me.EntityManagerRelation)
      'After editing - refresh the data (if possible?)
      RefreshTaskList()
    End If
  End Sub

  ''' <summary>
  ''' Opens the project sub-entity linked to the first selected row's activity, or tells the user
  ''' there is none; exceptions are logged.
  ''' </summary>
  Private Sub mnuOpenParent_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuOpenParent.Click
    Try
      ' If 1 selected do some work
      ' Do some campaign security checks 
      Dim ENTITY_ As String = String.Empty
      Dim ENTITYID_ As String = String.Empty
      Dim oActivity As Activity = Nothing

      oActivity = usrGridEXActivities.GridExActivities.SelectedItems(0).GetRow.DataRow.item("ACTActivity")
      ' The lookup uses the project and relation managers together, so both must be set before
      ' this command runs.
      Dim oSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex = Gallanex.Common.Classes.CustomSubEntityRelations.getProjectSubEntity(HostApplication, HostFramework, _
        Me.EntityDataMode, Me.EntityManagerProject, Me.EntityManagerRelation, oActivity)
      If oSubEntity IsNot Nothing Then
        CustomSubEntity.SubEntityItemEdit(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, oSubEntity, Nothing, Me.EntityManagerProject)
      Else
        ' The message names the entity through the project manager's display name rather than
        ' fixed text.
        MessageBox.Show("This activity is not attached to a " & Me.EntityManagerProject.ManagedEntity.DisplayName, "I-Tasks/Activities", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If


    Catch ex As Exception
      LogError.Write(ex, "mnuOpenParent_Click")
    End Try
  End Sub

  Private Sub mnuACT_Send_activity_email_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Send_activity_email.Click
    Try

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Delete reuses the erase handler, so it shares that handler's confirmation, progress bar and
  ''' grid cleanup.
  ''' </summary>
  Private Sub mnuDelete_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuDelete.Click
    mnuACT_Erase_Multiple_Activities_Click(sender, e)
  End Sub

  ''' <summary>
  ''' Wired to mnuClose. With one row it toggles the activity's cleared state: cleared activities
  ''' are uncleared, others are cleared. With several rows, every selected activity is cleared in a
  ''' single call.
  ''' </summary>
  Private Sub mnuACT_Clear_multiple_activities_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuClose.Click

    ' An empty selection does nothing.
    If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
      Exit Sub
    Else
      If usrGridEXActivities.GridExActivities.SelectedItems.Count = 1 Then
        ' OK so one line selected, is it popluated?
        If usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow IsNot Nothing Then
          ' Handlers are detached before the change; every path that leaves after this point
          ' re-attaches them, including the early exit below.
          RemoveHostAppplicationHandlers()

          Dim oActivity As Activity
          oActivity = usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.item("ACTActivity")
          If oActivity Is Nothing Then
            AddHostAppplicationHandlers()
            MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
          ' The current cleared state decides the direction, so running the command twice on one
          ' activity returns it to its first state.
          If oActivity.IsCleared = True Then
            Dim oDialogResult As DialogResult = Classes.Activities.UnClearActivity(HostApplication, oActivity)
            'After editing - refresh the data (if possible?)
            If oDialogResult = DialogResult.OK Then
              ' The list is reloaded only when the dialog returns OK; any other result leaves the
              ' grid unchanged.
              RefreshTaskListPlus()
            End If
          Else
            ' Only the view-mode override applies here; the Ctrl+Alt OM override is not checked
            ' when clearing.
            Dim oEditStyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(odsTypesEditForms, oActivity.TypeName)
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Activities Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Timeless Then
              oEditStyle = Classes.Activities.EditStyle.wizard
            End If
            Dim oDialogResult As DialogResult = Classes.Activities.ClearActivity(HostApplication, HostFramework, oActivity, Nothing, oEditStyle)
            'After editing - refresh the data (if possible?)
            If oDialogResult = DialogResult.OK Then
              RefreshTaskListPlus()
            End If
          End If

          AddHostAppplicationHandlers()

        End If
      Else
        ' We have multiple activites to close
        Dim AlToDo(Me.usrGridEXActivities.GridExActivities.SelectedItems.Count - 1) As Guid
        ' The array's upper bound is Count - 1, so with 3 selected rows it holds indexes 0 to 2,
        ' and the counter ends at 3 after the loop.
        Dim oGridEXSelectedItem1 As Janus.Windows.GridEX.GridEXSelectedItem
        Dim AlToDoItemCount As Integer
        For Each oGridEXSelectedItem1 In Me.usrGridEXActivities.GridExActivities.SelectedItems
          AlToDo(AlToDoItemCount) = CType(oGridEXSelectedItem1.GetRow.DataRow.item("ACTIVITY ActivityId"), Guid)
          AlToDoItemCount = AlToDoItemCount + 1
        Next
        ' The collected GUIDs are turned back into Activity objects, because
        ' ClearMultipleActivities takes activities, not IDs.
        Dim oAryActivity() As Act.Framework.Activities.Activity = Classes.Activities.GetActivitiesByGuids(HostFramework, AlToDo, True)
        ' The bulk clear sits between detaching and re-attaching the host handlers, as in the
        ' single-row path; the list is reloaded afterwards whatever the outcome.
        RemoveHostAppplicationHandlers()
        HostApplication.UIActivityManager.ClearMultipleActivities(oAryActivity)
        AddHostAppplicationHandlers()
        RefreshTaskListPlus()
      End If
    End If

  End Sub

  ''' <summary>
  ''' Asks for confirmation, deletes each selected activity, removes the selected rows from the grid
  ''' and reloads the list. Wired to mnuErase and called by mnuDelete_Click.
  ''' </summary>
  Private Sub mnuACT_Erase_Multiple_Activities_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuErase.Click
    'erase selected lines but onyl if records exists. Asks user if you are mental, give them a rope.....
    Try
      Dim sMsg As String = ""
      Dim oDialogResult As DialogResult

      If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
        Exit Sub
      Else
        ' Builds the prompt from the selection size: 1 row gives "Erase this 1 activity?", 4 rows
        ' give "Erase these 4 activities?".
        Select Case usrGridEXActivities.GridExActivities.SelectedItems.Count
          Case 1
            sMsg = "Erase this 1 activity?"

          Case Else
            sMsg = "Erase these " & Me.usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString & " activities?"
        End Select

        ' Any answer but Yes leaves everything untouched.
        oDialogResult = MessageBox.Show(sMsg, "I-Tasks/Activities", MessageBoxButtons.YesNo)
        If oDialogResult = DialogResult.Yes Then
          ' The progress form is always created and disposed, but it is shown only for more than
          ' 10 rows. With 11 rows, Maximum is 11 and the form appears; with 10 rows it stays
          ' hidden and no steps are taken.
          oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
          oProgressBar.Text = "I-Tasks/Activities: erasing"
          ' Show a progre bar to indicate working during an occationally timely deletion
          If usrGridEXActivities.GridExActivities.SelectedItems.Count > 10 Then
            oProgressBar.Visible = True
            oProgressBar.ProgressBar1.Value = 0
            oProgressBar.ProgressBar1.Maximum = Me.usrGridEXActivities.GridExActivities.SelectedItems.Count
            oProgressBar.Show()
            oProgressBar.Refresh()
          End If

          Try

            ' Activities are gathered from the selection first, so the deletion loop works on a
            ' fixed list rather than on the grid's live selection.
            Dim arrActivities As New ArrayList
            Dim blnEraseFailed As Boolean = False

            For Each oSeletedRow As Janus.Windows.GridEX.GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
              arrActivities.Add(oSeletedRow.GetRow.DataRow.item("ACTActivity"))
            Next
            For Each oActivity As Activity In arrActivities
              ' The accessor passed to DeleteActivity is built from the activity's own accessor ID
              ' and name.
              Dim oAccessor As ActivityAccessor = New ActivityAccessor(oActivity.AccessorId, oActivity.AccessorName, Nothing)
              ' A failure on one activity is logged so the rest are still erased; that activity
              ' also takes no progress step.
              Try
                Classes.Activities.DeleteActivity(HostFramework, oActivity, oAccessor, False)
                If oProgressBar.Visible = True Then
                  oProgressBar.ProgressBar1.PerformStep()
                End If
              Catch ex As Exception
                LogError.Write(ex, "Erase_Multiple_Activities_Click:DeleteActivity")
                blnEraseFailed = True
              End Try
            Next
            ' A single warning covers every failed activity after the loop finishes, rather than
            ' one message per failure.
            If blnEraseFailed Then
              MessageBox.Show("One or more activities could not be erased.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
          Catch ex As Exception
            ' An error outside the per-activity Try, such as while collecting rows, is logged
            ' here, and the grid cleanup below still runs.
            LogError.Write(ex, "Erase_Multiple_Activities_Click:DeleteActivity")
          End Try


          ' OK so the records have been erased from the DataSource but now need to be removed from the GridEX
          Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
          ' Delete removes the selected rows from the grid only while AllowDelete is True, so it
          ' is switched on for this call. It is set back to False unless the "TagModeSwitch"
          ' preference is "TRUE", in which case it stays True.
          Me.usrGridEXActivities.GridExActivities.Delete()
          If Not PreferencesTLP.GetValue("TagModeSwitch") = "TRUE" Then Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False

          AddHostAppplicationHandlers()
          If oProgressBar.Visible = True Then
            oProgressBar.Visible = False
          End If
          oProgressBar.Dispose()
          ' SkipRefresh is set to False just before RefreshTaskListPlus, whatever happened in the
          ' erase loop.
          Me.SkipRefresh = False
          RefreshTaskListPlus()

        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "mnuACT_Erase_Multiple_Activities_Click")
    End Try
  End Sub

  ''' <summary>
  ''' With exactly one row selected, this calls CreateLookupGridEx with the same arguments as the
  ''' "all rows" choice. With any other count, including 0, it asks the user: Yes passes False
  ''' (selected rows only), No passes True (all rows).
  ''' </summary>
  Private Sub mnuACT_Create_lookup_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Create_lookup.Click
    ' Selected or all
    If usrGridEXActivities.GridExActivities.SelectedItems.Count = 1 Then
      Classes.Activities.CreateLookupGridEx(HostApplication, HostFramework, True, Me.usrGridEXActivities.GridExActivities, True, False)
    Else
      If MessageBox.Show("Create a lookup from the " & usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString & " selected rows?" & vbCr & vbCr & "Click 'YES' to lookup " & usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString & " selected rows only." & vbCr & "Click 'NO' to lookup ALL rows.", "Lookup", _
                      MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
        'Lookup/Search selected rows only
        Classes.Activities.CreateLookupGridEx(HostApplication, HostFramework, True, Me.usrGridEXActivities.GridExActivities, False, False)
      Else
        'LookUp/Search All rows
        Classes.Activities.CreateLookupGridEx(HostApplication, HostFramework, True, Me.usrGridEXActivities.GridExActivities, True, False)
      End If
    End If
  End Sub

  ''' <summary>
  ''' This is the only lookup call whose sixth argument is True; per its prompt it builds a contact
  ''' lookup that excludes the selected rows, and only after Yes.
  ''' </summary>
  Private Sub mnuACT_Create_lookupReveresed_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Create_lookupReveresed.Click
    ' Selected or all
    If MessageBox.Show("Create a contact lookup excluding the " & usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString & " selected rows?", "Lookup", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
      Classes.Activities.CreateLookupGridEx(HostApplication, HostFramework, True, Me.usrGridEXActivities.GridExActivities, False, True)
    End If
  End Sub

#End Region

#Region "Templates"
  ''' <summary>
  ''' Lets the user pick a template file, merges it with the current contact into the temp folder,
  ''' and, when exactly one row is selected, also passes that row to the merge; errors are logged.
  ''' </summary>
  Private Sub TemplateGet()
    Try
      Dim sDOCTPL As String = "*"
      ' OK with Word I suppose, the default word processor is Word? 
      Dim sWP As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
      ' The default word processor preference picks the file filter: "ACT! Word Processor" or
      ' "ACT" gives "ACT Template (*.TPL)|*.TPL", and any other value gives *.DOC.
      If sWP = "ACT! Word Processor" Or sWP = "ACT" Then
        sDOCTPL = "TPL"
      Else
        sDOCTPL = "DOC"
      End If

      Dim OFD As New OpenFileDialog
      OFD.Filter = "ACT Template (*." & sDOCTPL & ")|*." & sDOCTPL
      ' Doubled backslashes in the shared preference folder are collapsed to single ones before
      ' the folder is used as the dialog's start folder.
      OFD.InitialDirectory = PreferencesTLP.PreferenceFolderShared.Replace("\\", "\")
      OFD.Title = "Gallanex.UI.Impact.Calendar.v12"
      Dim oDlgResult As DialogResult = OFD.ShowDialog
      If oDlgResult = System.Windows.Forms.DialogResult.OK Then
        'File selected? 
        Dim oMerge As New Gallanex.Common.DocEngine.MergeDocuments(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentContact)
        Dim sRetFileName As String
        ' We have some rows selected lets try and add those to the datatable passed....
        If usrGridEXActivities.GridExActivities.SelectedItems.Count = 1 Then
          Try
            Dim oSelection As Janus.Windows.GridEX.GridEXSelectedItemCollection = usrGridEXActivities.GridExActivities.SelectedItems
            Dim oDataRowListItem As System.Data.DataRow = CType(oSelection.Item(0).GetRow.DataRow, System.Data.DataRow)
            oMerge.EntityDataRow = oDataRowListItem
          Catch ex As Exception
          End Try
        End If
        sRetFileName = String.Empty
        ' The chosen path is split into the full name, its name without extension and its
        ' extension for MergeTemplate, and the temp path is the output folder.
        Dim cs_SaveAsFileName As String = OFD.FileName
        Dim cs_SaveAsFileFolder As String = System.IO.Path.GetTempPath
        Dim cs_SaveAsFileNameNoExt As String = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(OFD.FileName)
        Dim cs_SaveAsFileNameExt As String = Gallanex.Common.Utilities.Computer.JustExtension(OFD.FileName)
        ' The merge settings are read from a folder built as preference path, then support folder,
        ' then "\Gallanex.Common.DocEngine\".
        Dim oPrefs As New Gallanex.Common.DocEngine.PreferencesDataSet(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
        sRetFileName = oMerge.MergeTemplate(cs_SaveAsFileName, cs_SaveAsFileFolder, cs_SaveAsFileNameNoExt, cs_SaveAsFileNameExt, oPrefs, False)
        If System.IO.File.Exists(sRetFileName) Then
          MessageBox.Show("TPL not supported in Impact 11. PROC = TemplateGet" & vbCr & vbCr, "Impact")
        End If


      End If

    Catch ex As Exception
      LogError.Write(ex, "TemplateGet")
    End Try

  End Sub

#End Region

#Region "Print"
  ''' <summary>
  ''' Prints by handing the command's sender and arguments straight to GridExPrintPreview; failures
  ''' are logged.
  ''' </summary>
  Private Sub mnuACT_Print_task_list_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Print_task_list.Click


    Try

      Me.GridExPrintPreview(sender, e)
    Catch ex As Exception
      LogError.Write(ex, "UsrViewTaskList:mnuPrint_Click")
    End Try

  End Sub

#End Region

#Region " Menu- Column Events"

  Private Sub mnuSortDescending_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSortDescending.Click

    ' Closing the menu and running DoEvents handles pending window messages before the grid work
    ' starts; every column menu handler below begins the same way.
    ContextMenuColumns.Close()
    Application.DoEvents()
    'Apply the desired sort
    usrGridEXActivities.GridExActivities.RootTable.SortKeys.Clear()
    ' Existing sort keys are cleared first, so the grid ends up sorted on just the column the
    ' context menu was opened on (CurrentGridEXColumn).
    Dim sortKey As New Janus.Windows.GridEX.GridEXSortKey
    sortKey.Column = Me.usrGridEXActivities.CurrentGridEXColumn
    sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
    Me.usrGridEXActivities.GridExActivities.RootTable.SortKeys.Add(sortKey)

  End Sub

  ''' <summary>
  ''' Same steps as the descending sort, with Ascending order.
  ''' </summary>
  Private Sub mnuSortAscending_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSortAscending.Click

    ContextMenuColumns.Close()
    Application.DoEvents()
    'Apply the desired sort
    usrGridEXActivities.GridExActivities.RootTable.SortKeys.Clear()
    Dim sortKey As New Janus.Windows.GridEX.GridEXSortKey
    sortKey.Column = Me.usrGridEXActivities.CurrentGridEXColumn
    sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
    Me.usrGridEXActivities.GridExActivities.RootTable.SortKeys.Add(sortKey)

  End Sub

  ''' <summary>
  ''' Auto-resize is switched off first so the width set by AutoSize is kept.
  ''' </summary>
  Private Sub mnuColumnsBestFit_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsBestFit.Click

    ContextMenuColumns.Close()
    Application.DoEvents()
    ' Auto-resize is switched off first so the width set by AutoSize is kept.
    Me.usrGridEXActivities.GridExActivities.ColumnAutoResize = False
    Me.usrGridEXActivities.CurrentGridEXColumn.AutoSize()

  End Sub

  ''' <summary>
  ''' Sizes every column to its content, again after switching auto-resize off.
  ''' </summary>
  Private Sub mnuColumnsBestFitAll_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsBestFitAll.Click

    ContextMenuColumns.Close()
    Application.DoEvents()
    Me.usrGridEXActivities.GridExActivities.ColumnAutoResize = False
    Me.usrGridEXActivities.GridExActivities.AutoSizeColumns()

  End Sub

  ''' <summary>
  ''' Toggles auto-resize. When it ends up off, each visible column is widened by 5 (for example 80
  ''' to 85); when it ends up on, widths are left to the grid.
  ''' </summary>
  Private Sub mnuColumnsAutoFit_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsAutoFit.Click

    ContextMenuColumns.Close()
    Application.DoEvents()
    Me.usrGridEXActivities.GridExActivities.ColumnAutoResize = Not Me.usrGridEXActivities.GridExActivities.ColumnAutoResize
    'Makes sure all columns are displayed
    If Me.usrGridEXActivities.GridExActivities.ColumnAutoResize = False Then
      Dim gridColumn As Janus.Windows.GridEX.GridEXColumn
      For Each gridColumn In Me.usrGridEXActivities.GridExActivities.RootTable.Columns
        If gridColumn.Visible Then
          gridColumn.Width = gridColumn.Width + 5
        End If
      Next
    End If

  End Sub

  ''' <summary>
  ''' The menu item's text chooses the action: "Freeze Column" freezes one more column, and any
  ''' other text unfreezes all columns.
  ''' </summary>
  Private Sub mnuColumnsPinned_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsFrozen.Click

    ContextMenuColumns.Close()
    Application.DoEvents()
    If sender.text = "Freeze Column" Then
      Me.usrGridEXActivities.GridExActivities.ColumnAutoResize = False
      ' Freezing adds one to FrozenColumns and moves the current column into the last frozen slot:
      ' with 2 frozen, the count becomes 3 and the column's Position becomes 2.
      Me.usrGridEXActivities.GridExActivities.FrozenColumns = Me.usrGridEXActivities.GridExActivities.FrozenColumns + 1
      Me.usrGridEXActivities.CurrentGridEXColumn.Position = Me.usrGridEXActivities.GridExActivities.FrozenColumns - 1
    Else
      Me.usrGridEXActivities.GridExActivities.FrozenColumns = 0
    End If

  End Sub

  ''' <summary>
  ''' Edits the column the menu was opened on; the True/False argument separates this from adding a
  ''' new column.
  ''' </summary>
  Private Sub mnuColumnEditDetails_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnEditDetails.Click

    ContextMenuColumns.Close()
    Application.DoEvents()
    ' Yes DO care if we have this BC had this issue in tasks
    EditColumnsDetails(Me.usrGridEXActivities.CurrentGridEXColumn, False)


  End Sub

  ''' <summary>
  ''' Same call as editing details but with True, which the add-new command uses.
  ''' </summary>
  Private Sub mnuColumnsAddNew_Click(ByVal sender As Object, _
    ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsAddNew.Click

    ContextMenuColumns.Close()
    Application.DoEvents()
    ' Yes DO care if we have this BC had this issue in tasks
    EditColumnsDetails(Me.usrGridEXActivities.CurrentGridEXColumn, True)

  End Sub


  ''' <summary>
  ''' Enables every row of one rule list, chosen by the sender's tag. The matching list's "Rules"
  ''' table has isEnabled set to "TRUE" on each row, is written back to its preference XML with
  ''' schema, and the list is reloaded.
  ''' </summary>
  Private Sub mnuSelectAll1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectAll1.Click
    ' OK so we pipe this into a case to decide if we are coming form the rules about the configuration data or the date times....
    Dim oTag As String = sender.tag.ToString.ToUpper
    Dim blnTest As Boolean
    blnTest = oTag = "GridEXColorRules".ToUpper
    If blnTest = True Then
      For Each oDataRow As DataRow In Me.oDSTasksColorsRules.Tables("Rules").Rows
        oDataRow.Item("isEnabled") = "TRUE"
      Next
      ' Color rules are saved and the list reloaded, but unlike the other lists they are not
      ' re-bound from the file.
      Me.oDSTasksColorsRules.WriteXml(Me.PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
      RefreshTaskListPlus()
      Exit Sub
    End If
    blnTest = oTag = "GridEXDateRange".ToUpper
    ' The date-range and events tags stop here without changing anything; a tag that matches none
    ' of the checks also does nothing.
    If blnTest = True Then Exit Sub
    blnTest = oTag = "GridEXEvents".ToUpper
    If blnTest = True Then Exit Sub
    blnTest = oTag = "GridEX_Tasks".ToUpper
    If blnTest = True Then
      For Each oDataRow As DataRow In Me.oDSTasksTypes.Tables("Rules").Rows
        oDataRow.Item("isEnabled") = "TRUE"
      Next
      Me.oDSTasksTypes.WriteXml(Me.PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
      ' Types are re-bound from the file just written, so the bound data matches what was saved
      ' before the refresh.
      BindTypes(Me.PreferencesTLP.xmlFileNameTaskTypes)
      RefreshTaskListPlus()
      Exit Sub
    End If
    blnTest = oTag = "GridEXPriorities".ToUpper
    If blnTest = True Then
      For Each oDataRow As DataRow In Me.oDSTasksPriorities.Tables("Rules").Rows
        oDataRow.Item("isEnabled") = "TRUE"
      Next
      Me.oDSTasksPriorities.WriteXml(Me.PreferencesTLP.xmlFileNameTaskPriorities, XmlWriteMode.WriteSchema)
      ' Priorities follow the same steps: save with schema, re-bind from that file, then reload.
      BindPriorities(Me.PreferencesTLP.xmlFileNameTaskPriorities)
      RefreshTaskListPlus()
      Exit Sub
    End If
    blnTest = oTag = "GridEXAvailUsers".ToUpper
    If blnTest = True Then
      For Each oDataRow As DataRow In Me.oDSTasksAvailUsers.Tables("Rules").Rows
        oDataRow.Item("isEnabled") = "TRUE"
      Next
      Me.oDSTasksAvailUsers.WriteXml(Me.PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
      ' Available users follow the same steps: save, re-bind, reload.
      BindAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
      RefreshTaskListPlus()
      Exit Sub
    End If
    blnTest = oTag = "GridEXOptions".ToUpper
    If blnTest = True Then
      For Each oDataRow As DataRow In Me.oDSTasksOptions.Tables("Rules").Rows
        oDataRow.Item("isEnabled") = "TRUE"
      Next
      Me.oDSTasksOptions.WriteXml(Me.PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
      ' Task options follow the same steps: save, re-bind, reload.
      BindTaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)
      RefreshTaskListPlus()
      Exit Sub
    End If
  End Sub
#End Region

#End Region

End Class
