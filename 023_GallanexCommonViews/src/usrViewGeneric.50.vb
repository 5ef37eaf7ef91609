' Runs the actions taken on the selected row of a generic grid view: duplicating a history,
' creating, editing and deleting notes, attaching, opening and deleting documents, plus logoff and
' close teardown and saving or loading layout preferences. Most actions read the current row from
' usrGridExGeneric.GridEX and turn it into an entity with GetHistory, GetNote or GetDocument. They
' then act through HostFramework or a HostApplication UI manager and call RefreshList to reload
' the grid. Bulk deletes detach the host event handlers for the length of the loop and attach them
' again afterwards. The logoff and close event handlers share the isLoggingOff flag, so whichever
' fires first does the teardown and the others skip it.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.Groups
Imports Act.Shared
Imports Act.Framework.Misc
Imports Act.UI

Imports System
Imports System.IO
Imports System.Data
Imports System.Drawing
Imports System.Diagnostics
Imports System.Windows.Forms

Imports Janus.Windows.GridEX
Imports DevExpress.XtraReports.Designer

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "History"
    ''' <summary>
    ''' Builds a new history from the one behind the current grid row. It copies details, type,
    ''' privacy, users, regarding and attachment, and dates the copy today. When openToEdit is True,
    ''' the host's history editor then opens on it. Any failure is only logged.
    ''' </summary>
    Private Sub HistoryDuplicate(ByVal openToEdit As Boolean)
        Dim oHist As History = GetHistory(usrGridExGeneric.GridEX.GetRow)
        Try
            Dim oNewHist As History = Nothing
            oNewHist = HostApplication.ActFramework.Histories.CreateHistory()
            ' The current contact always takes index 0; any contacts from the source history's list
            ' are appended after it.
            Dim aryContacts As Guid() = {New Guid(HostApplication.ApplicationState.CurrentContact.ID.ToString)}
            ' dl is always the next free index, and ReDim Preserve grows the array by one slot per
            ' source contact. For example, two source contacts give indices 0 to 2, a length of 3,
            ' with the current contact at 0. A current contact that is also in the source list
            ' appears twice in the ID array.
            Dim dl As Integer = 1
            If oHist.ContactList IsNot Nothing Then
                For Each Contact As Act.Framework.Contacts.Contact In oHist.ContactList
                    ReDim Preserve aryContacts(dl)
                    aryContacts(dl) = Contact.ID
                    dl = dl + 1
                Next
            End If

            ' The collected IDs are resolved back into contact objects to form the new history's
            ' contact list.
            oNewHist.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, aryContacts)
            oNewHist.Details = oHist.Details
            oNewHist.HistoryType = oHist.HistoryType
            oNewHist.IsPrivate = oHist.IsPrivate
            oNewHist.CreateUserID = oHist.CreateUserID
            oNewHist.ManageUserID = oHist.ManageUserID
            oNewHist.Regarding = oHist.Regarding
            oNewHist.Attachment = oHist.Attachment
            ' Now.Date drops the time of day, so start and end are both midnight today and the
            ' copy has zero length, whatever the source's times were.
            oNewHist.StartTime = Now.Date
            oNewHist.EndTime = Now.Date

            ' Update comes before Display, so the editor is opened on the ID of the saved record.
            oNewHist.Update()
            If openToEdit = True Then
                HostApplication.UIHistoryManager.Display(oNewHist.ID)
            End If

        Catch ex As Exception
            LogError.Write(ex, "HistoryDuplicate")
        End Try

    End Sub
#End Region

#Region "Note"
    ''' <summary>
    ''' Chooses the InsertNote overload by the host's current view name. The company, group and
    ''' opportunity views pass the current record of that kind. The contact list, task and any other
    ''' view use the call with no argument. The list is refreshed only when InsertNote returns True.
    ''' </summary>
    Private Sub NoteCreate()
        Select Case HostApplication.CurrentViewName
            Case "Act.UI.IContactListView"
                If HostApplication.UINoteManager.InsertNote Then
                    RefreshList()
                End If
            Case "Act.UI.ICompanyListView"
                If HostApplication.UINoteManager.InsertNote(HostApplication.ApplicationState.CurrentCompany) Then
                    RefreshList()
                End If
            Case "Act.UI.IGroupListView"
                If HostApplication.UINoteManager.InsertNote(HostApplication.ApplicationState.CurrentGroup) Then
                    RefreshList()
                End If
            Case "Act.UI.IOpportunityDetailView"
                If HostApplication.UINoteManager.InsertNote(HostApplication.ApplicationState.CurrentOpportunity) Then
                    RefreshList()
                End If
            Case "Act.UI.ITaskView"
                If HostApplication.UINoteManager.InsertNote Then
                    RefreshList()
                End If
            Case Else
                If HostApplication.UINoteManager.InsertNote Then
                    RefreshList()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmRecordNote modally for the note in the current row. When the note cannot be
    ''' resolved, an information message is shown instead.
    ''' </summary>
    Private Sub NoteEdit()
        Try
            Dim gexRow As Janus.Windows.GridEX.GridEXRow = usrGridExGeneric.GridEX.GetRow
            Dim oNote As Note = GetNote(gexRow)
            If oNote IsNot Nothing Then
                ' EditingActive stays True while the dialog is open. The Finally block resets it
                ' and disposes the form even if ShowDialog throws.
                EditingActive = True
                Dim oEntryForm As frmRecordNote = New frmRecordNote(HostApplication, HostFramework, Preferences, oNote)
                Try
                    ' In DevEx plugin mode the form is sized to match the host window. The list is
                    ' reloaded only when the dialog returns OK.
                    If CommonPlugin.PluginMode = GallanexEnumorators.PluginMode.DevEx Then
                        oEntryForm.Width = HostApplication.Width
                        oEntryForm.Height = HostApplication.Height
                    End If
                    If oEntryForm.ShowDialog() = DialogResult.OK Then
                        RefreshList()
                    End If
                Finally
                    EditingActive = False
                    oEntryForm.Dispose()
                End Try
            Else
                MessageBox.Show("Note could not be found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "NoteEdit")
        End Try
    End Sub

#End Region

#Region "Document"

    ''' <summary>
    ''' Lets the host's history manager run its own attach flow. The inner Try decides how a failure
    ''' is reported. Messages starting with the two load or find texts go to a topmost frmErrorVB
    ''' dialog owned by the host. Other errors go to a message box. The outer Catch only logs errors
    ''' raised while showing those dialogs.
    ''' </summary>
    Private Sub DocumentAttach()
        Try
            Try
                HostApplication.UIHistoryManager.AttachFile()
            Catch ex As Exception
                If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                    Using errError As New frmErrorVB(ex, "DocumentAttach")
                        errError.TopMost = True
                        errError.ShowDialog(HostApplication)
                    End Using
                Else
                    ' When an inner exception exists, its message is shown first, followed by the
                    ' outer message after a blank line.
                    If Not ex.InnerException Is Nothing Then
                        MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show(ex.Message, "RunCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End Try
        Catch ex As Exception
            LogError.Write(ex, "DocumentAttach")
        End Try

    End Sub

    Private Sub DocumentEdit()
        Try
            ' Reads the file path from the "DOCUMENT AttachmentFileName" column of the row's
            ' DataRowView. Convert.ToString turns a null or DBNull cell into an empty string,
            ' which File.Exists rejects, so such rows also reach the not-found message.
            Dim AttachmentFileName As String = Convert.ToString(CType(Me.usrGridExGeneric.GridEX.GetRow.DataRow, DataRowView).Row("DOCUMENT AttachmentFileName"))

            If AttachmentFileName IsNot Nothing Then
                If System.IO.File.Exists(AttachmentFileName) Then
                    ' Process.Start on a file path opens the file in the application the shell
                    ' associates with its type.
                    Process.Start(AttachmentFileName)
                Else
                    MessageBox.Show("Document could not be found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("Document could not be found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "DocumentEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True after a confirmed delete and False when the user declines. With no selection,
    ''' or after a logged exception, it falls through to the function's default of False.
    ''' </summary>
    Private Function DocumentDelete() As Boolean
        Try
            Dim gexRow As Janus.Windows.GridEX.GridEXRow = usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row)
            If gexRow.DataRow IsNot Nothing Then
                ' A single selection deletes the history behind the current row. Two or more
                ' selections loop over every selected item.
                Select Case usrGridExGeneric.GridEX.SelectedItems.Count
                    Case 0

                    Case 1
                        If MessageBox.Show("Are you sure you want to delete this document?" & vbCr & vbCr & "Deleting cannot be undone.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Dim oHistory As History = GetDocument(usrGridExGeneric.GridEX.GetRow)
                            HostFramework.Histories.DeleteHistory(oHistory)
                            RefreshList()
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        ' Host handlers are detached for the bulk delete. They are attached again
                        ' afterwards whether or not the user confirmed, and RefreshList then runs
                        ' once for the whole batch.
                        RemoveHostAppplicationHandlers()
                        Dim iCount As Integer = usrGridExGeneric.GridEX.SelectedItems.Count
                        Dim sCount As String = "Are you sure you want to delete these " & iCount.ToString & " documents?" & vbCr & vbCr & "Deleting cannot be undone."
                        Dim lDelete As Boolean = False
                        If MessageBox.Show(sCount, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                            oProgressBar.Text = "Impact Suite: deleting"
                            ' The progress form is created every time but shown only for more than
                            ' three items. For 5 items, Maximum is 5 and each item steps the bar
                            ' once. For 3 or fewer, the form stays hidden, PerformStep is skipped,
                            ' and Close is still called.
                            If iCount > 3 Then
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                oProgressBar.ProgressBar1.Maximum = iCount
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If

                            For Each gexItem As Janus.Windows.GridEX.GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                                Dim oHistory As History = GetHistory(gexItem.GetRow)
                                ' A failure on one item is swallowed, so the loop goes on with the
                                ' rest and the method still returns True.
                                Try
                                    If oHistory IsNot Nothing Then
                                        HostFramework.Histories.DeleteHistory(oHistory)
                                    End If
                                Catch ex As Exception

                                End Try
                                ' The bar advances once per selected item, including items whose
                                ' history came back Nothing or whose delete failed.
                                If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                            Next gexItem
                            oProgressBar.Close()
                            lDelete = True
                        Else
                            lDelete = False

                        End If
                        AddHostAppplicationHandlers()
                        RefreshList()

                        Return lDelete
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "NoteDelete")
        End Try
    End Function

    ''' <summary>
    ''' Works like DocumentDelete, but on notes, and puts EntityName into both prompts. It returns
    ''' True only after a confirmed delete.
    ''' </summary>
    Private Function NoteDelete() As Boolean
        Try
            Dim gexRow As Janus.Windows.GridEX.GridEXRow = usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row)
            If gexRow.DataRow IsNot Nothing Then
                Select Case usrGridExGeneric.GridEX.SelectedItems.Count
                    Case 0

                    Case 1
                        ' The single-item path resolves the note from the current row, deletes it
                        ' and reloads the list before returning True.
                        If MessageBox.Show("Are you sure you want to delete this " & EntityName & " record?" & vbCr & vbCr & "Deleting cannot be undone.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Dim oNote As Note = GetNote(usrGridExGeneric.GridEX.GetRow)
                            HostFramework.Notes.DeleteNote(oNote)
                            RefreshList()
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        RemoveHostAppplicationHandlers()
                        Dim iCount As Integer = usrGridExGeneric.GridEX.SelectedItems.Count
                        Dim sCount As String = "Are you sure you want to delete these " & iCount.ToString & " " & EntityName & " records?" & vbCr & vbCr & "Deleting cannot be undone."
                        Dim lDelete As Boolean = False
                        If MessageBox.Show(sCount, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                            oProgressBar.Text = "Impact Suite: deleting"
                            If iCount > 3 Then
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                oProgressBar.ProgressBar1.Maximum = iCount
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If
                            ' oNote is reassigned for each selected item. An item whose note
                            ' resolves to Nothing is skipped but still counts toward the progress
                            ' bar.
                            Dim oNote As Note = Nothing
                            For Each gexItem As Janus.Windows.GridEX.GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                                oNote = GetNote(gexItem.GetRow)
                                Try
                                    If oNote IsNot Nothing Then
                                        HostFramework.Notes.DeleteNote(oNote)
                                    End If
                                Catch ex As Exception

                                End Try
                                If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                            Next gexItem
                            oProgressBar.Close()
                            lDelete = True
                        Else
                            lDelete = False

                        End If
                        AddHostAppplicationHandlers()
                        RefreshList()

                        Return lDelete
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "NoteDelete")
        End Try
    End Function

    ''' <summary>
    ''' Duplicating notes only shows this message and changes nothing.
    ''' </summary>
    Private Sub NoteDuplicate()
        MessageBox.Show("Not supported by the ACT! SDK at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#End Region

    ''' <summary>
    ''' Public teardown run before logoff. Unlike the event handlers, it does not check isLoggingOff
    ''' before running. It sets the flag near the end, so the event handlers skip their own teardown
    ''' afterwards. Steps: move the grid row, detach host events, save pending sub-item edits, save
    ''' layouts, release the entity descriptor and manager, then quit Word if it is open.
    ''' </summary>
    Public Sub HostApplicationBeforeLogoff()
        Try
            usrGridExGeneric.GridEX.Row = -3
            RemoveHostAppplicationHandlers()
            SubItemSave(EntityBindingSource, New EventArgs)
            SavePreferences()
            EntityDescriptor = Nothing
            EntityManager = Nothing
            isLoggingOff = True
            ' Word is quit and its reference cleared only when isoWordOpen says an instance was
            ' started.
            If isoWordOpen = True Then
                oWord.Quit(Nothing)
                oWord = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:HostApplicationBeforeLogoff")
        End Try
    End Sub

    ''' <summary>
    ''' Handler for the host's before-logoff event. isLoggingOff is set first, so a repeated or
    ''' re-entrant call does nothing. Beyond the public version, it also clears EntityList and
    ''' EntityManagerProject.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not isLoggingOff Then
                isLoggingOff = True
                usrGridExGeneric.GridEX.Row = -3
                RemoveHostAppplicationHandlers()
                SubItemSave(EntityBindingSource, New EventArgs)
                SavePreferences()
                EntityDescriptor = Nothing
                EntityManager = Nothing
                EntityList = Nothing
                EntityManagerProject = Nothing
                If isoWordOpen = True Then
                    oWord.Quit(Nothing)
                    oWord = Nothing
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:HostApplicationBeforeLogoff:Sender")
        End Try
    End Sub

    ''' <summary>
    ''' Handler for the host's UI closing event, using the same isLoggingOff guard. It does a
    ''' shorter teardown that keeps the entity manager. The flag is set after the save, so a later
    ''' logoff event skips its teardown.
    ''' </summary>
    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not isLoggingOff Then
                RemoveHostAppplicationHandlers()
                SubItemSave(EntityBindingSource, New EventArgs)
                SavePreferences()
                EntityDescriptor = Nothing
                isLoggingOff = True
                If isoWordOpen = True Then
                    oWord.Quit(Nothing)
                    oWord = Nothing
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:HostApplicationUIClosing ")
        End Try
    End Sub

    ''' <summary>
    ''' After a successful save, reports the layout name: the layout file name with the
    ''' "EntityName." prefix and ".Layout" removed. For example, "Contact.Sales.Layout" with
    ''' EntityName "Contact" shows as "Sales". Both-view mode reports the both-view file, and any
    ''' other mode reports the list-view file.
    ''' </summary>
    Private Sub SavePreferencesEntityMessage(ByVal lDisplayMessge As Boolean)
        Try
            ' The confirmation is shown only when requested and the save succeeded.
            If SavePreferences() AndAlso lDisplayMessge Then
                If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.BothView Then
                    MessageBox.Show("The layout named '" & CurrentGridExLayoutFileNameBothView.Replace(EntityName & ".", "").Replace(".Layout", "") & "' has been saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("The layout named '" & CurrentGridExLayoutFileNameListView.Replace(EntityName & ".", "").Replace(".Layout", "") & "' has been saved.", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:SavePreferencesEntityMessage ")
        End Try
    End Sub

    ''' <summary>
    ''' Public wrapper that ignores isClosing and returns the result of the save. If an exception
    ''' reaches it, it is logged and the function returns its default of False.
    ''' </summary>
    Public Function SavePreferences(ByVal isClosing As Boolean) As Boolean
        Try
            Return SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:SavePreferences ")
        End Try
    End Function

    ''' <summary>
    ''' Returns True without saving anything when no user is logged on. Otherwise it saves, in
    ''' order: chart and pivot layouts when those controls exist, panel layouts keyed by entity,
    ''' view mode and tab mode, the tag panel's visibility, the grid layout, and the splitter mode,
    ''' orientation and distance.
    ''' </summary>
    Friend Function SavePreferences() As Boolean
        If HostFramework.IsLoggedOn = False Then
            Return True
        Else
            Try
                If usrChartGeneric IsNot Nothing Then
                    usrChartGeneric.SaveLayout(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
                End If
                If usrPivotGeneric IsNot Nothing Then
                    usrPivotGeneric.SaveLayout(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
                End If

                Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)

                ' Visibility is stored as the strings "TRUE" or "FALSE", not as a Boolean.
                If uiPanelTagMode.Visible = True Then
                    PreferencesEntity.SetValue("PanelTagMode", "TRUE")
                Else
                    PreferencesEntity.SetValue("PanelTagMode", "FALSE")
                End If

                LayoutSaveGridEx()

                PreferencesEntity.SetValue("Splitter.ViewMode", SplitContainerGetViewMode())
                If SplitContainerGrid.Orientation = Orientation.Horizontal Then
                    PreferencesEntity.SetValue("Splitter.Orientation", "Horizontal")
                Else
                    PreferencesEntity.SetValue("Splitter.Orientation", "Vertical")
                End If
                PreferencesEntity.SetValue("Splitter.Distance", SplitContainerGrid.SplitterDistance)

                Return True
            Catch ex As Exception
                LogError.Write(ex, "usrGridExControl:SavePreferences: " & EntityName)
            End Try
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only replaces the shared preferences object. Nothing is reloaded here, so the new values
    ''' take effect the next time they are read.
    ''' </summary>
    Public Sub LoadPreferencesNetwork(Preferences As Preferences_Impact)
        Try
            Me.Preferences = Preferences
        Catch ex As Exception
            LogError.Write(ex, "LoadNetworkPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the per-view preferences and then calls RefreshList, so the grid reloads right away
    ''' with the new settings.
    ''' </summary>
    Public Sub LoadPreferences(PreferencesEntity As Preferences_View)
        Try
            Me.PreferencesEntity = PreferencesEntity
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "PreferencesEntity")
        End Try
    End Sub


End Class
