' Handles the actions of the opportunity list grid. When the host's current opportunity becomes a
' new record, it can attach the current contact and ask for a series number. It opens, duplicates
' and deletes opportunities picked in the grid, looking each one up by ID through the framework
' and handing it to the host UI or a delete helper. It also keeps the expanded or collapsed state
' of grouped grid rows in the shared mGroupState table. SaveGroupsState must run before the grid
' rows are rebuilt, so that RestoreGroupsState has something to put back.
#Region " Imports "

Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Actions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Janus.Windows.GridEX
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes.Opportunities
Imports System.Data.SqlClient
Imports Act.Shared.Collections
Imports Act.Framework.Features
Imports Act.Framework.Workflows
Imports Gallanex.Common.Views.ViewHelper
Imports Act.Framework.Requests
Imports Act.Framework.Documents
Imports Act.Framework.MutableServices
Imports Gallanex.Common.Data
Imports Act.Framework.Generic
Imports Gallanex.OpportunityPlus
Imports System.Net.Mail
Imports Janus.Windows.EditControls
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Act.Framework.MutableEntities
Imports System.Math
Imports Act.Framework.KnowledgeBase
Imports System.Windows.Forms
Imports Gallanex.Common.Classes.CalendarListView
Imports System.Linq
Imports System.Drawing

#End Region

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

#Region " Private Declarations "


#End Region

    ''' <summary>
    ''' Acts only on a new opportunity. It first links the current contact if that preference is on.
    ''' It then either runs the series-number dialog or, with numbering off, saves the contact link.
    ''' </summary>
    Private Sub HostApplication_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'check that we have a new opportunity and attach any contacts as required.
            Dim opp As Opportunity
            opp = HostApplication.ApplicationState.CurrentOpportunity
            If opp Is Nothing Then Exit Sub
            If opp.IsNew Then
                Dim dorefresh As Boolean = False
                ' Only the exact string "TRUE" switches this preference on; any other value leaves
                ' the contact unlinked.
                If PreferencesOLP.GetValue("AttachCurrentContact") = "TRUE" Then
                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        ' "New Guid(0) {}" makes one-element arrays (upper bound 0). Only the link
                        ' array's slot gets an ID, here the current contact's; the delink array's
                        ' slot keeps its default.
                        Dim oLinkGUIDS() As Guid = New Guid(0) {}
                        Dim oDeLinkGUIDS() As Guid = New Guid(0) {}
                        oLinkGUIDS(0) = HostApplication.ApplicationState.CurrentContact.ID
                        opp.UpdateContacts(oLinkGUIDS, oDeLinkGUIDS)
                        dorefresh = True
                    End If
                End If
                If PreferencesOLP.GetValue("SeriesSwitch") = "TRUE" Then
                    If Me.NextNumberFormOpen = False Then
                        Me.NextNumberFormOpen = True
                        Try
                            ' The dialog gets the opportunity and the preferences. OK renames the
                            ' opportunity to the chosen number. Any other result cancels the new
                            ' record and refreshes the host's current view.
                            Dim ofrm As New frmNextNumber(HostApplication, HostFramework, opp, PreferencesOLP)
                            ofrm.uibtnSameName.Visible = True
                            If (ofrm.ShowDialog(HostApplication) = DialogResult.OK) Then
                                opp.Name = ofrm.SelectedNumber
                            Else
                                opp.Cancel()
                                Me.HostApplication.RefreshView(HostApplication.CurrentViewName)
                            End If
                        Finally
                            ' The flag is reset only here, once the dialog has closed. A nested call
                            ' made while the dialog is still open finds it True and skips a second
                            ' series-number dialog.
                            Me.NextNumberFormOpen = False
                        End Try
                    End If
                Else
                    ' dorefresh is True only when a contact was actually linked above, so Update
                    ' runs only when there is a change to save.
                    If dorefresh Then
                        opp.Update()
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentOpportunityChanged")
        End Try
    End Sub

    'added the following function to a central point for editing Opportunities
    'hopefully to simplify maintainence.
    Public Function EditOpportunity(ByVal OpportunityId As String) As Boolean
        ' The Guid constructor parses the text. A malformed or null ID throws here, outside any
        ' Try, so the caller gets the exception.
        Dim sGuid As New System.Guid(OpportunityId)
        Return EditOpportunity(sGuid, Me.usrGridExOpps.GridEX_Opps, HostFramework, HostApplication, Me)
    End Function

    Public Function EditOpportunity(ByVal OpportunityGUID As Guid) As Boolean
        Return EditOpportunity(OpportunityGUID, Me.usrGridExOpps.GridEX_Opps, HostFramework, HostApplication, Me)
    End Function

    ''' <summary>
    ''' Works only when the current grid row has a data row and is a record, not a group header. It
    ''' reads the column named "OPPORTUNITY OpportunityID". The function has no Return, so it yields
    ''' False whatever happens.
    ''' </summary>
    Friend Function EditOpportunity() As Boolean
        Try
            If Me.usrGridExOpps.GridEX_Opps.GetRow(Me.usrGridExOpps.GridEX_Opps.Row).DataRow IsNot Nothing Then
                If Me.usrGridExOpps.GridEX_Opps.CurrentRow.RowType = RowType.Record Then
                    Me.EditOpportunity(Me.usrGridExOpps.GridEX_Opps.GetRow(Me.usrGridExOpps.GridEX_Opps.Row).DataRow.item("OPPORTUNITY OpportunityID"))
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "EditOpportunity")
        End Try
    End Function

    Friend Shared Function EditOpportunity(ByVal OpportunityId As String, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework, ByVal HostApplication As ACTApplication, ByVal UsrViewOpportunityList As UsrViewOpportunityList) As Boolean
        Dim sGuid As New System.Guid(OpportunityId)
        Return EditOpportunity(sGuid, mGrid, HostFramework, HostApplication, UsrViewOpportunityList)
    End Function
    ''' <summary>
    ''' Fetches the opportunity with a one-element Guid array, takes item 0 and opens it through
    ''' ShowOpportunity, after switching to the wait cursor. bNewOpp is never set, so the result is
    ''' False. Any exception, including one from the lookup, is logged and also gives False.
    ''' </summary>
    Friend Shared Function EditOpportunity(ByVal OpportunityGuid As Guid, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework, ByVal HostApplication As ACTApplication, ByVal UsrViewOpportunityList As UsrViewOpportunityList) As Boolean
        Try
            Dim bNewOpp As Boolean = False
            Dim lastCursor As Windows.Forms.Cursor

            lastCursor = Windows.Forms.Cursor.Current
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'optimised edit code
            ACTAPPFunctions.ShowOpportunity(HostApplication, HostFramework.Opportunities.GetOpportunities(New Guid() {OpportunityGuid}, Nothing)(0))
            Return bNewOpp

        Catch ex As Exception
            LogError.Write(ex, "EditOpportunity")
        End Try
    End Function


    ''' <summary>
    ''' Branches on how many grid items are selected. With 0 it does nothing. With 1 it deletes the
    ''' opportunity of the current row, not of the selected item. With more it loops over every
    ''' selected item. Paths that end without a Return, such as zero items or a refused single item,
    ''' give False.
    ''' </summary>
    Friend Function DeleteOpportunities(ByVal mGrid As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            Dim op As Opportunity
            Dim IsOwner As Boolean
            Dim ErrMsg As String
            Dim DoDelete As Boolean
            If Me.usrGridExOpps.GridEX_Opps.GetRow(Me.usrGridExOpps.GridEX_Opps.Row).DataRow IsNot Nothing Then
                Select Case Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count
                    Case 0
                        'Do nothing
                    Case 1
                        op = GetOpportunityByGuid(HostFramework, Me.usrGridExOpps.GridEX_Opps.GetRow(Me.usrGridExOpps.GridEX_Opps.Row).DataRow.item("OpportunityID"))
                        IsOwner = op.IsCallerRecordManager
                        ' AndAlso binds tighter than OrElse, so this reads as: (may delete own AND
                        ' is record manager) OR (may delete others' AND is not record manager).
                        If HostFramework.Features.IsAllowed(FeatureManager.Opportunities_DeleteMyOpportunities) AndAlso IsOwner = True OrElse
                        HostFramework.Features.IsAllowed(FeatureManager.Opportunities_DeleteOthersOpportunities) = True AndAlso IsOwner = False Then
                            ' The confirmation defaults to No (Button2), so pressing Enter keeps
                            ' the record.
                            If MessageBox.Show("Are you sure you want to delete this " & Me.Caption(False) & "?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                Return DeleteOpportunityMutable(HostFramework, op)
                            Else
                                Return False
                            End If
                        Else
                            MessageBox.Show("You do not have privilages to delete this opportunity. Please contact you system administrator.", "Delete Opportunity", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                    Case Else
                        Dim countmessage As Integer = Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count
                        ErrMsg = "Are you sure you want to delete these " & Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count.ToString() & " " + Me.Caption(True) + "?"
                        If MessageBox.Show(ErrMsg, "Impact - Opportunity Plus", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                            oProgressBar.Text = "Impact - Opportunity Plus: erasing"
                            ' The progress window is shown only for more than three items. For
                            ' example, 2 selected shows nothing, while 4 selected shows it with
                            ' Maximum 4.
                            If countmessage > 3 Then
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                oProgressBar.ProgressBar1.Maximum = countmessage
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If
                            ' DoDelete starts False. A refused item is skipped and does not stop
                            ' the loop.
                            DoDelete = False
                            Try
                                For Each mrow As GridEXSelectedItem In Me.usrGridExOpps.GridEX_Opps.SelectedItems
                                    op = GetOpportunityByGuid(HostFramework, mrow.GetRow().DataRow.item("OpportunityID"))
                                    IsOwner = op.IsCallerRecordManager
                                    If HostFramework.Features.IsAllowed(FeatureManager.Opportunities_DeleteMyOpportunities) AndAlso IsOwner = True OrElse
                                    HostFramework.Features.IsAllowed(FeatureManager.Opportunities_DeleteOthersOpportunities) = True AndAlso IsOwner = False Then
                                        ' A deletion that returns False stops the loop, and that
                                        ' False is returned. A refused item leaves DoDelete as it
                                        ' was, so the result follows the last deletion tried. For
                                        ' example, A deleted then B refused returns True, and all
                                        ' refused returns False.
                                        DoDelete = DeleteOpportunityMutable(HostFramework, op)
                                        If DoDelete = False Then
                                            Exit For
                                        End If
                                    Else
                                        MessageBox.Show("You do not have privilages to delete the opportunity named: " & op.Name & ". Please contact you system administrator.", "Delete Opportunity", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                    If oProgressBar.Visible Then
                                        oProgressBar.ProgressBar1.PerformStep()
                                    End If
                                    ' Lets the progress window repaint and the UI respond between
                                    ' deletions.
                                    Application.DoEvents()
                                Next
                            Finally
                                ' Closes the progress form even when it was never shown or when a
                                ' deletion threw.
                                oProgressBar.Close()
                            End Try
                            Return DoDelete
                        Else
                            Return False
                        End If

                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnuOpportunityDelete_Click")
        End Try
    End Function

    ''' <summary>
    ''' Like the parameterless EditOpportunity, it acts only on a record row, but it reads the
    ''' "OpportunityID" column and passes it to the overload below.
    ''' </summary>
    Friend Function DuplicateOpportunity() As Boolean
        Try
            If Me.usrGridExOpps.GridEX_Opps.GetRow(Me.usrGridExOpps.GridEX_Opps.Row).DataRow IsNot Nothing Then
                If Me.usrGridExOpps.GridEX_Opps.CurrentRow.RowType = RowType.Record Then
                    Return Me.DuplicateOpportunity(Me.usrGridExOpps.GridEX_Opps.GetRow(Me.usrGridExOpps.GridEX_Opps.Row).DataRow.item("OpportunityID"), Me.usrGridExOpps.GridEX_Opps)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnuOpportunityEdit_Click")
        End Try
    End Function

    ''' <summary>
    ''' Returns True once the duplicate has been requested, and False after a logged error.
    ''' </summary>
    Friend Function DuplicateOpportunity(ByVal OpportunityGuid As Guid, ByVal mGrid As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            Dim lastCursor As Windows.Forms.Cursor
            lastCursor = Windows.Forms.Cursor.Current
            Dim Opp As OpportunityList
            ' Looks up the opportunity with a one-element Guid array. The host's
            ' UIOpportunityManager then does the duplication on item 0. An empty result or a
            ' failing call is logged and gives False.
            Opp = HostFramework.Opportunities.GetOpportunities(New Guid() {OpportunityGuid}, Nothing)
            HostApplication.UIOpportunityManager.DuplicateOpportunity(Opp(0))
            Return True

        Catch ex As Exception
            LogError.Write(ex, "DuplicateOpportunity")
        End Try
    End Function

    ''' <summary>
    ''' Lets code outside the control raise its MasterSwitchChanged event, with this control as the
    ''' sender.
    ''' </summary>
    Friend Sub RaiseMasterSwitchChanged()
        RaiseEvent MasterSwitchChanged(Me, New EventArgs())
    End Sub


#Region " Grid Expanded/Collapsed Methods "

    ''' <summary>
    ''' With no grouping, mGroupState becomes Nothing. Otherwise a fresh table replaces the old one,
    ''' and it is filled to a depth equal to the number of group levels.
    ''' </summary>
    Private Sub SaveGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX)
        Try
            'Returns if no grouping 
            If GridEX.RootTable.Groups.Count = 0 Then
                mGroupState = Nothing
                Exit Sub
            End If

            mGroupState = New Collections.Hashtable
            AddGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows)
        Catch ex As Exception
            LogError.Write(ex, "SaveGroupsState")
        End Try

    End Sub
    ''' <summary>
    ''' level counts the grouping levels left to visit. Each recursive call passes the child rows
    ''' with level - 1. With grouping by two columns, level 2 reads the top headers, level 1 reads
    ''' their sub-headers, and level 0 stops before the record rows. A repeated key is overwritten
    ''' with the later row's state.
    ''' </summary>
    Private Sub AddGroupStates(ByVal level As Integer, ByVal state As Collections.Hashtable, ByVal rows() As GridEXRow)
        Try
            If level = 0 Then Exit Sub
            Dim row As GridEXRow
            For Each row In rows
                If row.RowType = RowType.GroupHeader Then
                    ' The key is the caption path from the top group down, so groups with the
                    ' same caption under different parents keep separate entries.
                    Dim key As String = GroupKey(row)
                    If state.ContainsKey(key) Then
                        state(key) = row.Expanded
                    Else
                        state.Add(key, row.Expanded)
                    End If
                End If
                AddGroupStates(level - 1, state, row.GetChildRows)
            Next
        Catch ex As Exception
            LogError.Write(ex, "AddGroupStates")
        End Try

    End Sub

    ''' <summary>
    ''' Walks up the Parent chain and puts each caption in front, joined by a null character. A
    ''' "Won" group under "East" becomes "East", null, "Won". The separator keeps "A"+"BC" apart
    ''' from "AB"+"C" as long as captions hold no null character.
    ''' </summary>
    Private Shared Function GroupKey(ByVal row As GridEXRow) As String
        Dim key As String = row.GroupCaption
        Dim parentRow As GridEXRow = row.Parent
        While parentRow IsNot Nothing
            key = parentRow.GroupCaption & vbNullChar & key
            parentRow = parentRow.Parent
        End While
        Return key
    End Function

    'Used to restore the expanded / collapsed state of groups
    Private Sub SetGroupStates(ByVal level As Integer, ByVal state As Collections.Hashtable, ByVal rows() As GridEXRow)
        Try
            If level = 0 Then Exit Sub
            Dim row As GridEXRow
            For Each row In rows
                If row.RowType = RowType.GroupHeader Then
                    Dim key As String = GroupKey(row)
                    If state.ContainsKey(key) Then
                        row.Expanded = state(key)
                    Else
                        row.Expanded = False
                    End If
                End If
                SetGroupStates(level - 1, state, row.GetChildRows)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetGroupStates")
        End Try
    End Sub

    ''' <summary>
    ''' Skips an ungrouped grid. The depth comes from the current group count, not from the count at
    ''' save time, so headers only match where the caption paths are the same.
    ''' </summary>
    Private Sub RestoreGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX)
        Try
            If GridEX.RootTable.Groups.Count = 0 Then Exit Sub
            SetGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows)
        Catch ex As Exception
            LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub


#End Region

End Class
