' Hosts an entity list view in a split container whose upper or left panel can hold a detail
' editor for the current record. Four small pull handles drag the splitter, and double-clicking
' toggles the layout between stacked and side by side. A drag starts in MouseDown, which sets
' m_Moving. MouseMove then computes a target distance in m_SplitterDistance, and MouseUp applies
' that distance and resets both fields, so the three handlers must run in that order. Grid group
' expansion is saved into mGroupState by caption and later reapplied from it. Clicks on the
' progress bar or its stop button raise CancelRefresh.
Imports Act.Framework
Imports System.Threading.Thread
Imports System.Windows.Forms.Control
Imports System.Windows.Forms.ComboBox
Imports Act.Framework.CustomEntities
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Janus
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System
Imports System.Drawing
Imports System.Windows
Imports System.Collections
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Declarations "

#Region " Delegates "
    ''' <summary>
    ''' Because canceled is passed ByRef, a handler that sets it changes the caller's variable, so
    ''' the code raising the event can read it back afterwards.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal CommandKey As String, ByVal usrViewGeneric As usrViewGeneric, ByRef canceled As Boolean)
    Public Delegate Sub EventHandlerDoubleClicked(ByVal sender As Object, ByVal e As CustomDoubleClickEventArgs)
    Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub EventHandlerEntitySelected(ByVal sender As Object, ByVal e As CustomEntityItemSelectedEventArgs)
#End Region 'Delegates

#Region " Variables "

#End Region 'Variables
#Region " Variables Splitter Control"
#End Region

#Region " Controls "
#End Region 'Controls

#End Region 'Declarations
#Region " User Control Methods "
#Region "Splitter Control"

    ''' <summary>
    ''' Applies the orientation and then shows only the matching pair of handles: up/down for
    ''' horizontal, left/right for vertical.
    ''' </summary>
    Private Sub SplitContainerSetOrientation(ByVal Orientation As System.Windows.Forms.Orientation)
        Try
            SplitContainer1.Orientation = Orientation
            ' Reads the property back after assigning it, so the handle choice always follows the
            ' container's actual orientation.
            If SplitContainer1.Orientation = Windows.Forms.Orientation.Horizontal Then
                pbPullDown.Visible = True
                pbPullUp.Visible = True
                pbPullRight.Visible = False
                pbPullLeft.Visible = False
            Else
                pbPullUp.Visible = False
                pbPullDown.Visible = False
                pbPullRight.Visible = True
                pbPullLeft.Visible = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerSetOrientation")
        End Try
    End Sub


    ''' <summary>
    ''' Values of zero or less are ignored and keep the current splitter position.
    ''' </summary>
    Private Sub SplitContainerSetSize(ByVal Distance As Integer)
        Try
            If Distance > 0 Then
                SplitContainer1.SplitterDistance = Distance
            End If
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerSetSize")
        End Try
    End Sub

    ''' <summary>
    ''' Builds or re-adds the detail editor in Panel1, but only while that panel is expanded. The
    ''' form reference is cleared on every call, even when the panel is collapsed.
    ''' </summary>
    Private Sub SplitContainerControlsAdd(ByVal ForceReload As Boolean)
        Try
            frmSubEntityItemEditGallanex = Nothing
            If SplitContainer1.Panel1Collapsed = False Then
                Dim SaveCursor As System.Windows.Forms.Cursor
                ' A forced reload empties the panel and drops the cached editor, so the next step
                ' builds a new one from the current layout file.
                If ForceReload = True Then
                    SplitContainer1.Panel1.Controls.Clear()
                    usrSubEntityItemEditGallanex = Nothing
                End If
                ' An editor already in the panel is left alone, which prevents a duplicate control
                ' on repeated calls.
                If FindControlByName("usrSubEntityItemEditGallanex", SplitContainer1.Panel1) Is Nothing Then
                    SaveCursor = System.Windows.Forms.Cursor.Current
                    Cursor.Current = Cursors.WaitCursor
                    ' A new editor is built only when the shared layout file exists. Otherwise a
                    ' cached editor, if any, is simply re-added below.
                    If CurrentLayoutFileExists(Preferences.PreferenceFolderShared & CurrentDetailsLayoutFileName) = True Then
                        Dim ParentEntityCode As GallanexEnumorators.ParentEntity = GallanexEnumorators.ParentEntity.Undefined
                        ' The match ignores case. Opportunity maps to the Project parent, and any
                        ' other entity name stays Undefined.
                        Select Case EntityName.ToUpper
                            Case "CONTACT"
                                ParentEntityCode = GallanexEnumorators.ParentEntity.Contact
                            Case "COMPANY"
                                ParentEntityCode = GallanexEnumorators.ParentEntity.Company
                            Case "GROUP"
                                ParentEntityCode = GallanexEnumorators.ParentEntity.Group
                            Case "OPPORTUNITY"
                                ParentEntityCode = GallanexEnumorators.ParentEntity.Project
                        End Select
                        If usrSubEntityItemEditGallanex Is Nothing Then
                            usrSubEntityItemEditGallanex = New usrSubEntityItemEditGallanex(HostFramework, EntityViewMode, EntityTabMode, EntityManager, EntityBindingSource, Nothing, Nothing, Nothing, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, Preferences.PreferenceFolderShared & CurrentDetailsLayoutFileName, ParentEntityCode)
                        End If
                    End If
                    ' Docked to fill the panel and brought to the front so it covers anything else
                    ' left in Panel1.
                    If usrSubEntityItemEditGallanex IsNot Nothing Then
                        SplitContainer1.Panel1.Controls.Add(usrSubEntityItemEditGallanex)
                        usrSubEntityItemEditGallanex.Dock = DockStyle.Fill
                        usrSubEntityItemEditGallanex.BringToFront()
                    End If
                    ' Restores the cursor saved before the wait cursor was shown.
                    Cursor.Current = SaveCursor
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerControlsAdd")
        End Try
    End Sub

    Private Sub SplitContainerControlsClear()
        Try
            SplitContainer1.Panel1.Controls.Clear()
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerControlsClear")
        End Try
    End Sub

    ''' <summary>
    ''' Bound to both the container and the down handle. Each double-click swaps the orientation,
    ''' and with it the visible handle pair.
    ''' </summary>
    Private Sub SplitContainer1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitContainer1.DoubleClick, pbPullDown.DoubleClick
        Try


            If SplitContainer1.Orientation = Windows.Forms.Orientation.Horizontal Then
                SplitContainerSetOrientation(Windows.Forms.Orientation.Vertical)
            Else
                SplitContainerSetOrientation(Windows.Forms.Orientation.Horizontal)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SplitContainer1_DoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' While a drag is active, turns the pointer offset inside the handle into a target splitter
    ''' distance. The splitter is not moved here; the move happens in MouseUp.
    ''' </summary>
    Private Sub pbPulldown_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPullDown.MouseMove, pbPullRight.MouseMove, pbPullLeft.MouseMove, pbPullUp.MouseMove
        Try

            'Move the contol on the certain steps
            If m_Moving Then

                'calculate steps only if there is any move

                'for Vertical orientation calculate step by Y coordinate
                If SplitContainer1.Orientation = Windows.Forms.Orientation.Horizontal Then
                    ' The comparison is true exactly when the offset is non-zero, so a pointer
                    ' resting on the handle's top edge leaves the stored target unchanged.
                    If SplitContainer1.SplitterDistance <> e.Location.Y + SplitContainer1.SplitterDistance Then
                        ' Example: with SplitterDistance 200, Y = 35 gives a target of 235. Y =
                        ' -10 gives 0, and MouseUp ignores 0, so dragging above the handle keeps
                        ' the splitter where it was.
                        If e.Location.Y < 0 Then
                            m_SplitterDistance = 0
                        Else
                            m_SplitterDistance = e.Location.Y + SplitContainer1.SplitterDistance
                        End If
                    End If

                    'for Horizontal orientation calculate step by X coordinate
                Else
                    ' Same rule along X for the side-by-side layout. For example, distance 300
                    ' with X = 20 gives a target of 320.
                    If SplitContainer1.SplitterDistance <> e.Location.X + SplitContainer1.SplitterDistance Then
                        If e.Location.X < 0 Then
                            m_SplitterDistance = 0
                        Else
                            m_SplitterDistance = e.Location.X + SplitContainer1.SplitterDistance
                        End If

                    End If
                End If
                ' Dragging expands both panels so the new split is visible whichever side was
                ' hidden.
                If SplitContainer1.Panel1Collapsed = True Then
                    SplitContainer1.Panel1Collapsed = False
                End If
                If SplitContainer1.Panel2Collapsed = True Then
                    SplitContainer1.Panel2Collapsed = False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "pbPulldown_MouseMove")
        End Try
    End Sub
    ''' <summary>
    ''' Ends the drag and applies the stored target only if it is positive. The target is then reset
    ''' to 0, so a later click without movement does not reapply an old distance.
    ''' </summary>
    Private Sub pbPulldown_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPullDown.MouseUp, pbPullRight.MouseUp, pbPullLeft.MouseUp, pbPullUp.MouseUp

        Try
            'moving SplitContainer and its child panels
            ' leave current position as new base position
            m_Moving = False
            Me.Cursor = Cursors.Default
            If m_SplitterDistance > 0 Then
                SplitContainer1.SplitterDistance = m_SplitterDistance
            End If
            m_SplitterDistance = 0
            ' Returns the splitter to normal mode after every release, whether or not the distance
            ' changed.
            SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.NormalMode, False)

        Catch ex As Exception
            LogError.Write(ex, "pbPulldown_MouseDown")
        End Try
    End Sub
    ''' <summary>
    ''' Only the left button starts a drag. The cursor shape follows the current orientation.
    ''' </summary>
    Private Sub pbPulldown_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPullDown.MouseDown, pbPullRight.MouseDown, pbPullLeft.MouseDown, pbPullUp.MouseDown

        Try
            ' drag&drop to move SplitContainer and its child panels
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' set actual cursor
                If SplitContainer1.Orientation = Windows.Forms.Orientation.Horizontal Then
                    Me.Cursor = Cursors.HSplit

                Else
                    Me.Cursor = Cursors.VSplit

                End If

                ' set flag for allow moving actual cursor
                m_Moving = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "pbPulldown_MouseDown")
        End Try
    End Sub

    Private Sub SplitContainer1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Paint
        Try

        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' With no grouping, the saved state is cleared to Nothing. Otherwise a new table is filled
    ''' from the grid's rows.
    ''' </summary>
    Private Sub SaveGroupsState(ByVal GridEX As GridEX)
        Try
            If GridEX.RootTable.Groups.Count = 0 Then
                mGroupState = Nothing
                Exit Sub
            End If

            mGroupState = New Hashtable
            ' The group count is passed as level, but AddGroupStates only checks it for zero. It
            ' reads just the rows in the array it receives.
            AddGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows)
        Catch ex As Exception
            LogError.Write(ex, "SaveGroupsState")
        End Try
    End Sub
    ''' <summary>
    ''' Records each group header's expanded flag keyed by its caption. A repeated caption
    ''' overwrites the earlier entry, so the last header with that caption wins.
    ''' </summary>
    Private Sub AddGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As GridEXRow)
        Try
            If level = 0 Then
                Exit Sub

            End If

            For Each row As Janus.Windows.GridEX.GridEXRow In rows
                If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    If state.ContainsKey(row.GroupCaption) Then
                        state(row.GroupCaption) = row.Expanded
                    Else
                        state.Add(row.GroupCaption, row.Expanded)
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "AddGroupStates")
        End Try
    End Sub
    ''' <summary>
    ''' Reapplies the saved flags by caption. Headers whose caption was not saved are collapsed; for
    ''' example, with saved {"A": True} and headers A and B, A expands and B collapses.
    ''' </summary>
    Private Sub SetGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As GridEXRow)
        Try
            If level = 0 Then
                Exit Sub
            End If

            For Each row As GridEXRow In rows
                If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    If state.ContainsKey(row.GroupCaption) Then
                        row.Expanded = CBool(state(row.GroupCaption))
                    Else
                        row.Expanded = False
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetGroupStates")
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when the grid has no grouping. Otherwise it applies the state captured by
    ''' SaveGroupsState, so that must have run first.
    ''' </summary>
    Private Sub RestoreGroupsState(ByVal GridEX As GridEX)
        Try
            If GridEX.RootTable.Groups.Count = 0 Then
                Exit Sub
            End If

            SetGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows)
        Catch ex As Exception
            LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub
    ''' <summary>
    ''' Both Click and MouseClick are handled on the progress bar and on the stop button. A single
    ''' click sets the flag twice, which has the same effect as setting it once.
    ''' </summary>
    Private Sub ProgressBarPopulate_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressBarPopulate.MouseClick
        CancelRefresh = True
    End Sub
    Private Sub ProgressBarPopulate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressBarPopulate.Click
        CancelRefresh = True
    End Sub
    Private Sub uiBtnProgressBarPopulate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnProgressBarStop.Click
        CancelRefresh = True
    End Sub
    Private Sub uiBtnProgressBarPopulate_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnProgressBarStop.MouseClick
        CancelRefresh = True
    End Sub

    Private Sub mnuSettings_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSettings.Popup

    End Sub
    Private Sub mnuColor_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColor.Click

    End Sub
    Private Sub mnuColor_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColor.Popup

    End Sub


#End Region 'User Control Methods
End Class
