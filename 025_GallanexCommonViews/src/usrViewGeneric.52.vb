' Part of a user control that shows custom sub-entity records both in a grid and in a details
' editor, split across a SplitContainer. Panel1 holds the details editor and Panel2 stays open for
' the list views, so collapsing either panel gives the details, list or both mode. Switching modes
' first saves or positions the current record through the shared EntityBindingSource, then sets
' the panels, menu checks, editor and panel layouts. Four pull handles let the user drag the
' splitter; the drag state flows from MouseDown through MouseMove to MouseUp in two shared fields.
' Other members switch saved grid layouts, show "x of y" filter counts and record the expanded
' state of group rows.
Option Strict Off
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Dashboards

Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.TabbedMdi
Imports System.Drawing
Imports System.ComponentModel


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Layouts - General"

    Private Sub mnuACT_DateRangeDropDown_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Handles a pick in the layout drop-down; the combo item's Value is a file name inside the
    ''' preferences folder and its Text is the layout name.
    ''' </summary>
    Private Sub cboLayoutsGridEx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' The outgoing layout is saved before any new name is stored, so edits made to the
            ' current layout are kept when the user switches.
            LayoutSaveGridEx()

            ' Lets pending UI messages run before the wait cursor is shown and the slower file and
            ' grid work starts.
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Shared preferences put every user's layouts in one folder; otherwise the folder is
            ' per entity on this machine.
            Dim strFolder As String = String.Empty
            If Preferences.SharedPreferences Then
                strFolder = PreferencesEntity.PreferenceFolderShared
            Else
                strFolder = Preferences.PreferenceFolderLocal(EntityName)
            End If


            ' The existence check uses the item's Value as the file name, while the name stored
            ' below is built from its Text.
            If Not System.IO.File.Exists(strFolder & mnuLayoutDropDown.GetUIComboBox.SelectedItem.Value) Then
                MessageBox.Show("File is missing:" & vbNewLine & vbNewLine & strFolder & _
                                mnuLayoutDropDown.GetUIComboBox.SelectedItem.Value, "Impact", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Leaves without touching the stored layout names, so the grid keeps the layout it
                ' had.
                Exit Sub
            Else

                ' Each view mode keeps its own layout name; for example, Text "Sales" in both-view
                ' becomes "Sales.layout" for that mode only.
                If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.ViewBoth Then
                    CurrentGridExLayoutFileNameBothView = mnuLayoutDropDown.GetUIComboBox.SelectedItem.Text & ".layout"
                Else
                    CurrentGridExLayoutFileNameListView = mnuLayoutDropDown.GetUIComboBox.SelectedItem.Text & ".layout"

                End If

            End If


            ' Loading happens after the name is stored, so the load uses the layout just picked.
            LayoutLoadGridEx()

            'Reload the list
            RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "cboLayoutsGridEx_SelectedIndexChanged")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Creates one sub-entity per contact count minus one (intAdd runs from 1 while below the
    ''' count), each with a random number, amount and date, linked to a random contact.
    ''' </summary>
    Private Sub Add100000()

        Dim intAdd As Integer = 1

        Dim rnd As New Random(DateTime.Now.Millisecond)

        Dim intCount As Integer = 1
        Dim iNumRecords As Integer
        Dim intNewName As Integer = 10000
        Dim contacts1Type As ContactList
        contacts1Type = HostFramework.Contacts.GetContacts(Nothing)

        iNumRecords = contacts1Type.Count()


        While intAdd < iNumRecords
            ' RandomNumber(count, 0) returns 0 to count-1, so the same value is also a valid index
            ' into the contact list below.
            Dim intDonationNumber As Integer = RandomNumber(iNumRecords, 0)
            Dim decAmount As Integer = RandomNumber(iNumRecords, 0)

            ' Called with Now, the day difference in RandomDate is zero, so each record gets the
            ' current date and time.
            Dim dtDate As Date = RandomDate(Now)


            ' The field descriptors are looked up by display name on each pass and cast to the
            ' mutable type so their values can be set.
            Dim subcustom As Act.Framework.CustomEntities.CustomSubEntity = EntityManager.CreateEntity

            CType(Global.Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Donation Number", EntityManager), MutableEntityFieldDescriptor).SetValue(subcustom, intDonationNumber)
            CType(Global.Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Amount", EntityManager), MutableEntityFieldDescriptor).SetValue(subcustom, Convert.ToDecimal(decAmount))

            CType(Global.Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Date", EntityManager), MutableEntityFieldDescriptor).SetValue(subcustom, dtDate)
            ' Links the new record to the contact picked at the random index, wrapped as a
            ' one-item contact list.
            subcustom.SetContacts(HostFramework.Contacts.GetContactAsContactList(contacts1Type.Item(intDonationNumber)))

            ' Each record is written on its own Update call inside the loop.
            subcustom.Update()

            intAdd = intAdd + 1


        End While

        MessageBox.Show("added!")
    End Sub

    ''' <summary>
    ''' Returns a date from StartDate up to, but not including, the day count to now; a value that
    ''' is not a date leaves the function with the default Date.
    ''' </summary>
    Public Function RandomDate(ByVal StartDate As Object) As Date
        Dim dtStartDate As Date
        Dim lngDaysDiff As Long

        ' validate the input date as a date.
        If Not IsDate(StartDate) Then Exit Function

        ' convert the input parameter into a date
        dtStartDate = CDate(StartDate)
        ' compute the number of days between the input date and now
        lngDaysDiff = DateDiff(DateInterval.Day, dtStartDate, DateTime.Now)
        ' generate a random number between 0 and the difference above.
        lngDaysDiff = New Random(DateTime.Now.Millisecond).[Next](0, lngDaysDiff)
        ' compute the random date that is above the "start date".
        RandomDate = DateAdd(DateInterval.Day, lngDaysDiff, dtStartDate)
    End Function

    ''' <summary>
    ''' Returns a value from MinNumber up to MaxNumber minus one, because Random.Next excludes its
    ''' upper bound; for example RandomNumber(10) gives 0 to 9, and equal bounds return MinNumber.
    ''' </summary>
    Public Function RandomNumber(ByVal MaxNumber As Integer, Optional ByVal MinNumber As Integer = 0) As Integer

        ' Static keeps one Random per control instance across calls, so quick repeated calls do
        ' not reseed from the same millisecond.
        Static myRandom As New Random(DateTime.Now.Millisecond)

        'Note: MaxNumber must be greater than MinNumber.
        'If it is not, adjust for programmer error by reversing the order.
        If MinNumber > MaxNumber Then
            Dim intHoldStorage As Integer = MinNumber
            MinNumber = MaxNumber
            MaxNumber = intHoldStorage
        End If

        Return myRandom.[Next](MinNumber, MaxNumber)
    End Function

    ''' <summary>
    ''' Re-applies whatever mode the panels show now, so its save and layout steps run again.
    ''' </summary>
    Private Sub SplitContainerSetViewModeUpdate()
        SplitContainerSetViewMode(SplitContainerGetViewMode, True)
    End Sub
    ''' <summary>
    ''' Switches between details, list and both views; the order is save current record, set panels,
    ''' attach the editor, then save or load panel layouts.
    ''' </summary>
    Private Sub SplitContainerSetViewMode(ByVal SplitterMode As GallanexEnumorators.SplitterMode, ByVal RefreshUI As Boolean)


        Try

            ' Save current custom item / update binding
            If EntityBindingSource IsNot Nothing Then
                ' With no current item the binding moves to the first record; an empty list starts
                ' a new sub-item; otherwise the current record is saved before the view changes.
                If EntityBindingSource.Current Is Nothing Then
                    MoveFirst()

                ElseIf EntityBindingSource.Count = 0 Then

                    SubItemNew()
                Else



                    SubItemSave(EntityBindingSource, New EventArgs)
                End If
            End If


            Select Case SplitterMode
                Case GallanexEnumorators.SplitterMode.ViewBoth

                    CurrentGridExLayoutFileNameBothView = CurrentGridExLayoutFileNameBothView

                    If EntityBindingSource IsNot Nothing Then
                        RefreshDataBindings(False)
                    End If

                    mnuViewDetails.IsChecked = False
                    mnuViewList.IsChecked = False
                    mnuViewBoth.IsChecked = True

                    SplitContainerGrid.Panel1Collapsed = False
                    SplitContainerGrid.Panel2Collapsed = False

                    ' Keeps the splitter at least 20 pixels from either edge in both-view; for
                    ' example width 800 and distance 790 leaves 10, so the splitter resets to 400.
                    If SplitContainerGrid.SplitterDistance < 20 Then
                        'Reset Size
                        SplitContainerSetSize(Me.Width / 2)
                    End If
                    If Me.Width - SplitContainerGrid.SplitterDistance < 20 Then
                        'Reset Size
                        SplitContainerSetSize(Me.Width / 2)
                    End If

                ' Details-only collapses Panel2 and leaves the editor panel open; unlike the other
                ' two cases it does not refresh the data bindings.
                Case GallanexEnumorators.SplitterMode.ViewDetails
                    mnuViewDetails.IsChecked = True
                    mnuViewList.IsChecked = False
                    mnuViewBoth.IsChecked = False


                    SplitContainerGrid.Panel1Collapsed = False
                    SplitContainerGrid.Panel2Collapsed = True
                ' List-only collapses Panel1, which holds the details editor.
                Case GallanexEnumorators.SplitterMode.ViewList

                    CurrentGridExLayoutFileNameListView = CurrentGridExLayoutFileNameListView

                    If EntityBindingSource IsNot Nothing Then
                        RefreshDataBindings(False)
                    End If


                    mnuViewDetails.IsChecked = False
                    mnuViewList.IsChecked = True
                    mnuViewBoth.IsChecked = False

                    SplitContainerGrid.Panel2Collapsed = False
                    SplitContainerGrid.Panel1Collapsed = True




            End Select


            ' The editor is only attached when its panel is open; it is created once and later
            ' calls reuse it.
            If Not SplitContainerGrid.Panel1Collapsed Then
                SplitContainerControlsAdd(False)
            End If


            ' Tells the editor which mode it is shown in.
            If usrSubEntityItemEditGallanex IsNot Nothing Then
                usrSubEntityItemEditGallanex.SplitContainerViewMode = SplitterMode
            End If


            ' In details-only mode the panel layout is saved; in the other modes the same file is
            ' loaded, so the details layout carries over into them.
            If Not SplitContainerGrid.Panel1Collapsed And SplitContainerGrid.Panel2Collapsed Then
                PanelSaveLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
            Else
                PanelLoadLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
            End If

            If 1 = 0 Then
                pbPullDown.Visible = False
                pbPullUp.Visible = False
                pbPullRight.Visible = False
                pbPullLeft.Visible = False

            Else
                ' Keeps the drag handles above the editor just added to the panels so they can
                ' still be clicked.
                pbPullDown.BringToFront()
                pbPullUp.BringToFront()
                pbPullRight.BringToFront()
                pbPullLeft.BringToFront()


            End If

        Catch ex As Exception
            LogError.Write(ex, "SplitContainerSetViewMode")
        End Try

    End Sub
    ''' <summary>
    ''' Maps the two collapsed flags to a mode; both collapsed is read as list view, and if reading
    ''' them throws, the error is logged and the enum's default value is returned.
    ''' </summary>
    Private Function SplitContainerGetViewMode() As GallanexEnumorators.SplitterMode
        Try
            If Not SplitContainerGrid.Panel1Collapsed And Not SplitContainerGrid.Panel2Collapsed Then
                Return GallanexEnumorators.SplitterMode.ViewBoth
            ElseIf Not SplitContainerGrid.Panel1Collapsed And SplitContainerGrid.Panel2Collapsed Then
                Return GallanexEnumorators.SplitterMode.ViewDetails
            ElseIf SplitContainerGrid.Panel1Collapsed And Not SplitContainerGrid.Panel2Collapsed Then
                Return GallanexEnumorators.SplitterMode.ViewList
            Else
                Return GallanexEnumorators.SplitterMode.ViewList
            End If
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerGetViewMode")
        End Try
    End Function
    ''' <summary>
    ''' Moves the binding source to the given record by looking up its ID in EntityList.
    ''' </summary>
    Private Sub SplitContainerSetRecordPosition(ByVal cSubEntity As CustomSubEntityGallanex)
        Try
            If cSubEntity Is Nothing Then Exit Sub
            If EntityList Is Nothing Then Exit Sub


            ' Setting Position to its current value raises no change, so ResetCurrentItem is used
            ' instead to make bound controls read the record again.
            If EntityBindingSource.Position = EntityList.IndexOfKey(cSubEntity.ID) Then
                EntityBindingSource.ResetCurrentItem()
            Else
                EntityBindingSource.Position = EntityList.IndexOfKey(cSubEntity.ID)
            End If

        Catch ex As Exception
            LogError.Write(ex, "SplitContainerSetRecordPosition")
        End Try
    End Sub


#Region " Split Container "


    ''' <summary>
    ''' Centres the handles on the container edges; for example width 600 and a 40 pixel handle puts
    ''' the down handle at x 280, y 0.
    ''' </summary>
    Private Sub SplitContainer1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles SplitContainerGrid.Resize

        Try

            pbPullDown.Location = New Point((SplitContainerGrid.Width / 2) - (pbPullDown.Width / 2), 0)
            ' The up handle sits at the bottom of Panel1, so it follows the splitter as Panel1's
            ' height changes.
            pbPullUp.Location = New Point((SplitContainerGrid.Width / 2) - (pbPullDown.Width / 2), (SplitContainerGrid.Panel1.Height) - (pbPullUp.Height))

            pbPullRight.Location = New Point(0, (SplitContainerGrid.Height / 2) - (pbPullRight.Height / 2))
            ' The left handle sits at the right edge of Panel1, on the splitter in vertical
            ' orientation.
            pbPullLeft.Location = New Point((SplitContainerGrid.Panel1.Width) - (pbPullLeft.Width), (SplitContainerGrid.Height / 2) - (pbPullLeft.Height / 2))

        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Horizontal splits show only the up and down handles and vertical splits only the left and
    ''' right ones, so the visible handles match the way the splitter moves.
    ''' </summary>
    Private Sub SplitContainerSetOrientation(ByVal Orientation As System.Windows.Forms.Orientation)
        Try
            SplitContainerGrid.Orientation = Orientation

            If SplitContainerGrid.Orientation = System.Windows.Forms.Orientation.Horizontal Then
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
    ''' Zero or negative distances are ignored; an out-of-range positive value makes the
    ''' SplitContainer throw, and that is logged.
    ''' </summary>
    Private Sub SplitContainerSetSize(ByVal Distance As Integer)
        Try
            If Distance > 0 Then


                SplitContainerGrid.SplitterDistance = Distance

            End If
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerSetSize")
        End Try
    End Sub
    ''' <summary>
    ''' Puts the details editor into Panel1; ForceReload drops the current editor so a new one is
    ''' built with the current settings.
    ''' </summary>
    Private Sub SplitContainerControlsAdd(ByVal ForceReload As Boolean)
        Try
            frmSubEntityItemEditGallanex = Nothing

            If Not SplitContainerGrid.Panel1Collapsed Then

                If ForceReload = True Then

                    SplitContainerGrid.Panel1.Controls.Clear()
                    usrSubEntityItemEditGallanex = Nothing

                End If

                ' Nothing is done when the lookup already finds a control of that name in Panel1.
                If FindControlByName("usrSubEntityItemEditGallanex", SplitContainerGrid.Panel1) Is Nothing Then

                    Dim previousCursor As Cursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor


                    ' The editor is only built when the details layout file exists in the shared
                    ' folder; without it Panel1 stays empty unless an editor object already
                    ' exists.
                    If CurrentLayoutFileExists(PreferencesEntity.PreferenceFolderShared & CurrentDetailsLayoutFileName) Then
                        Dim pEntity As GallanexEnumorators.ParentEntity = GallanexEnumorators.ParentEntity.None
                        ' The host table picks the parent entity passed to the editor; any other
                        ' table leaves it as None.
                        Select Case HostTableName

                            Case Is = ACTData.ACTTableName.Contact1
                                pEntity = GallanexEnumorators.ParentEntity.Employee

                            Case Is = ACTData.ACTTableName.DocumentLink
                                pEntity = GallanexEnumorators.ParentEntity.Document

                            Case Is = ACTData.ACTTableName.Group
                                pEntity = GallanexEnumorators.ParentEntity.Division

                            Case Is = ACTData.ACTTableName.Link
                                pEntity = GallanexEnumorators.ParentEntity.Location

                        End Select

                        If usrSubEntityItemEditGallanex Is Nothing Then


                            ' The editor gets the same binding source and grid as this control, so
                            ' moving in either view moves the shared current record.
                            usrSubEntityItemEditGallanex = New Global.Gallanex.Common.Classes.usrSubEntityItemEditGallanex(HostApplication, HostFramework, EntityViewMode, EntityTabMode, EntityManager, EntityBindingSource, _
                                Nothing, Nothing, Nothing, _
                                Me.usrGridExGeneric.GridEX, _
                               PreferencesEntity, Preferences, PreferencesEntity.PreferenceFolderShared & CurrentDetailsLayoutFileName, pEntity)

                            ' Handlers are attached only when the editor is created, so re-adding
                            ' an existing editor does not attach them twice.
                            AddHandler usrSubEntityItemEditGallanex.LayoutChangedByUser, AddressOf UsrSubEntityItemEditGallanex_LayoutChangedByUser
                            AddHandler usrSubEntityItemEditGallanex.CurrentSubItemChanged, AddressOf SplitContainerCurrentSubItemChanged
                            AddHandler usrSubEntityItemEditGallanex.CustomSubEntitySave, AddressOf SplitContainerCustomSubEntitySave
                            AddHandler usrSubEntityItemEditGallanex.CustomSubEntityDelete, AddressOf SplitContainerCustomSubEntityDelete
                            AddHandler usrSubEntityItemEditGallanex.CustomSubEntityNew, AddressOf SplitContainerCustomSubEntityNew


                        End If
                    End If

                    ' An editor that was only removed from the panel is added back here without
                    ' being built again.
                    If usrSubEntityItemEditGallanex IsNot Nothing Then
                        SplitContainerGrid.Panel1.Controls.Add(usrSubEntityItemEditGallanex)
                        usrSubEntityItemEditGallanex.Dock = System.Windows.Forms.DockStyle.Fill
                        usrSubEntityItemEditGallanex.BringToFront()
                    End If


                    ' Restores the cursor that was showing before the editor was built.
                    Cursor.Current = previousCursor

                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerControlsAdd")
        End Try
    End Sub
    Private Sub SplitContainerCurrentSubItemChanged(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    End Sub

    ''' <summary>
    ''' Save, delete and new in the editor all reload the list so the grid shows the change.
    ''' </summary>
    Private Sub SplitContainerCustomSubEntitySave(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        RefreshList()
    End Sub
    Private Sub SplitContainerCustomSubEntityDelete(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        RefreshList()

    End Sub
    Private Sub SplitContainerCustomSubEntityNew(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        RefreshList()

    End Sub
    ''' <summary>
    ''' Removes the editor from Panel1 but keeps the usrSubEntityItemEditGallanex reference, so
    ''' SplitContainerControlsAdd can add it back without building it again.
    ''' </summary>
    Private Sub SplitContainerControlsClear()
        Try

            SplitContainerGrid.Panel1.Controls.Clear()

        Catch ex As Exception
            LogError.Write(ex, "SplitContainerControlsClear")

        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the container or the down handle flips the split between horizontal and
    ''' vertical.
    ''' </summary>
    Private Sub SplitContainer1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles SplitContainerGrid.DoubleClick, pbPullDown.DoubleClick
        'Change view position on double click
        Try

            If SplitContainerGrid.Orientation = Windows.Forms.Orientation.Horizontal Then
                SplitContainerSetOrientation(Windows.Forms.Orientation.Vertical)
            Else
                SplitContainerSetOrientation(Windows.Forms.Orientation.Horizontal)
            End If


        Catch ex As Exception
            LogError.Write(ex, "SplitContainer1_DoubleClick")
        End Try
    End Sub
    ''' <summary>
    ''' While dragging, works out the new splitter distance from the mouse offset within the handle
    ''' and keeps it in m_SplitterDistance until the mouse is released.
    ''' </summary>
    Private Sub pbPulldown_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles pbPullDown.MouseMove, pbPullRight.MouseMove, pbPullLeft.MouseMove, pbPullUp.MouseMove
        Try
            If Not m_Moving Then Exit Sub

            If SplitContainerGrid.Orientation = Windows.Forms.Orientation.Horizontal Then
                ' The test passes whenever the mouse offset is not zero; for example distance 300
                ' and Y 25 store 325, and a negative Y stores 0.
                If SplitContainerGrid.SplitterDistance <> e.Location.Y + SplitContainerGrid.SplitterDistance _
                Then
                    If e.Location.Y < 0 Then
                        m_SplitterDistance = 0
                    Else
                        m_SplitterDistance = e.Location.Y + SplitContainerGrid.SplitterDistance
                    End If
                End If
            Else
                If SplitContainerGrid.SplitterDistance <> e.Location.X + SplitContainerGrid.SplitterDistance _
                Then
                    If e.Location.X < 0 Then
                        m_SplitterDistance = 0
                    Else
                        m_SplitterDistance = e.Location.X + SplitContainerGrid.SplitterDistance
                    End If
                End If

            End If
            ' Dragging reopens any collapsed panel so both panels are visible while the splitter
            ' moves.
            If SplitContainerGrid.Panel1Collapsed Then
                SplitContainerGrid.Panel1Collapsed = False
            End If
            If SplitContainerGrid.Panel2Collapsed Then
                SplitContainerGrid.Panel2Collapsed = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "pbPulldown_MouseMove")
        End Try


    End Sub
    ''' <summary>
    ''' Ends the drag started in MouseDown: the stored distance is applied only when above zero,
    ''' then cleared for the next drag.
    ''' </summary>
    Private Sub pbPulldown_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles pbPullDown.MouseUp, pbPullRight.MouseUp, pbPullLeft.MouseUp, pbPullUp.MouseUp
        Try
            m_Moving = False
            Me.Cursor = Cursors.Default
            If m_SplitterDistance > 0 Then
                SplitContainerGrid.SplitterDistance = m_SplitterDistance
            End If
            m_SplitterDistance = 0

            ' Releasing a handle always leaves the control in both-view, which also saves the
            ' current record.
            SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.ViewBoth, False)


        Catch ex As Exception
            LogError.Write(ex, "pbPulldown_MouseDown")
        End Try

    End Sub
    ''' <summary>
    ''' Only the left button starts a drag; the cursor shows the splitter direction and m_Moving
    ''' turns on the MouseMove handling.
    ''' </summary>
    Private Sub pbPulldown_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles pbPullDown.MouseDown, pbPullRight.MouseDown, pbPullLeft.MouseDown, pbPullUp.MouseDown
        Try

            If e.Button <> Windows.Forms.MouseButtons.Left Then
                Exit Sub
            End If

            If 1 <> 0 Then

                If SplitContainerGrid.Orientation = Windows.Forms.Orientation.Horizontal Then
                    Me.Cursor = Cursors.HSplit
                Else
                    Me.Cursor = Cursors.VSplit
                End If
            Else

                Dim bm As System.Drawing.Bitmap = New Bitmap(SplitContainerGrid.Width, SplitContainerGrid.SplitterWidth)
                Dim newCursor As System.Windows.Forms.Cursor


                ' Get a Graphics context for the Bitmap.
                Dim g As Graphics = Graphics.FromImage(bm)

                ' Fill the entire Bitmap with a Gray color.
                g.Clear(Color.Gray)

                ' Release resources.
                g.Dispose()

                ' Initialize the new Cursor using the new icon.
                newCursor = New Cursor(bm.GetHicon())

                Dim myLocation As New Point
                myLocation = SplitContainerGrid.Location

                Dim mySize As New Size
                mySize = SplitContainerGrid.Size

                ' Set the cursor to the custom Cursor.
                Me.Cursor = newCursor

            End If

            m_Moving = True
        Catch ex As Exception
            LogError.Write(ex, "pbPulldown_MouseDown")
        End Try
    End Sub
    Private Sub SplitContainer1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles SplitContainerGrid.Paint
        Try

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Docks the filter editor to the top and sizes its panel to the editor's client height, so the
    ''' panel grows and shrinks with the filter rows.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles FilterEditor1.ClientSizeChanged
        Try
            Dim FE As Janus.Windows.FilterEditor.FilterEditor = CType(sender, Janus.Windows.FilterEditor.FilterEditor)

            FE.Dock = DockStyle.Top
            uiPanelFilter.Height = FE.ClientSize.Height
        Catch
        End Try
    End Sub

#End Region

#Region " Filter Indicators "

    ''' <summary>
    ''' Shows "( x of y )" when the two counts differ, for example "( 1,234 of 56,789 )" with N0
    ''' grouping, and a single space when they match.
    ''' </summary>
    Friend Sub FilterIndicatorUpdate(ByVal xCurrentLookupCount As Integer, ByVal yCurrentFilterCount As Integer)
        ' Single-record view never shows a count.
        If EntityViewMode = GallanexEnumorators.EntityViewMode.Single Then
            lblFilterCount.Text = " "

        Else

            ' When the indicator is turned off, the labels keep whatever they last showed.
            If _FilterIndicatorVisible Then
                Try
                    ' With the filter panel open, the count goes on this control's label and the
                    ' grid's label is hidden; otherwise the grid's own label shows it.
                    If uiPanelFilter.Visible Then
                        ' Update filter indicators
                        Me.usrGridExGeneric.lblFilterCount.Text = " "
                        Me.usrGridExGeneric.lblFilterCount.Visible = False

                        lblFilterCount.Text = " "
                        lblFilterCount.Visible = True


                        If Not xCurrentLookupCount = yCurrentFilterCount Then
                            lblFilterCount.Text = "( " + xCurrentLookupCount.ToString("N0") + _
                                                     " of " + yCurrentFilterCount.ToString("N0") + " )"
                        Else
                            lblFilterCount.Text = " "
                        End If
                        If xCurrentLookupCount = 0 Or yCurrentFilterCount = 0 Then
                            Exit Sub
                        End If

                    Else

                        lblFilterCount.Text = " "
                        lblFilterCount.Visible = False

                        Me.usrGridExGeneric.lblFilterCount.Visible = True

                        If Not xCurrentLookupCount = yCurrentFilterCount Then
                            Me.usrGridExGeneric.lblFilterCount.Text = "( " + xCurrentLookupCount.ToString("N0") + _
                                                     " of " + yCurrentFilterCount.ToString("N0") + " )"
                        Else
                            Me.usrGridExGeneric.lblFilterCount.Text = " "
                        End If
                        If xCurrentLookupCount = 0 Or yCurrentFilterCount = 0 Then
                            Exit Sub
                        End If
                    End If


                Catch ex As Exception
                    LogError.Write(ex, "BarChartRefresh")
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Controls whether FilterIndicatorUpdate changes the labels at all.
    ''' </summary>
    Friend Property FilterIndicatorVisible() As Boolean
        Get
            Return _FilterIndicatorVisible


        End Get
        Set(ByVal Value As Boolean)
            _FilterIndicatorVisible = Value
        End Set

    End Property
    ''' <summary>
    ''' Records which group rows are expanded; with no grouping mGroupState is set to Nothing
    ''' instead of an empty table.
    ''' </summary>
    Private Sub SaveGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX)
        Try
            'Save the collapsed state of the groups 
            If GridEX.RootTable.Groups.Count = 0 Then
                mGroupState = Nothing
            Else
                mGroupState = New Hashtable
                AddGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows())
            End If
        Catch ex As Exception
            LogError.Write(ex, "SaveGroupsState")
        End Try
    End Sub
    ''' <summary>
    ''' Stores each group header's expanded flag keyed by its caption; level is only checked for
    ''' zero and does not limit which rows are read.
    ''' </summary>
    Private Sub AddGroupStates(ByVal level As Integer, _
           ByVal state As Hashtable, _
           ByVal rows As GridEXRow())
        Const STR_ERRPROCEDURE As String = "AddGroupStates"
        ' If no grouping, no need to add states. 
        Try
            If level = 0 Then Exit Sub

            Dim row As GridEXRow
            For Each row In rows
                ' This sets the expanded states of 
                ' group rows in tree level 1 of the GridEX. 
                If row.RowType = RowType.GroupHeader Then
                    ' Rows with the same caption overwrite each other, so the last one read
                    ' decides that caption's state.
                    If state.ContainsKey(row.GroupCaption) Then
                        state(row.GroupCaption) = row.Expanded
                    Else
                        state.Add(row.GroupCaption, row.Expanded)
                    End If
                End If
            Next row

        Catch ex As Exception
            LogError.Write(ex, STR_ERRPROCEDURE)
        End Try
    End Sub

#End Region


End Class
