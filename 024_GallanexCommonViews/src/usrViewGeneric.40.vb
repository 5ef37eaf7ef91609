' Builds and switches the column and details layouts of a generic entity view and controls its
' split-screen arrangement. Column sets come from per-table helper classes. Layout files named as
' the entity name, a dot, a layout name and a .Layout or .DLY extension are listed into two
' editable ribbon combo boxes. Their change handlers record the chosen file name and reload, and
' the grid handler first saves the outgoing grid layout. Grid and combo event handlers are
' detached while columns or items are rebuilt and reattached afterwards. The split container's
' collapsed panels define the view mode, which picks the stored grid layout name, split-screen or
' list.
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Gallanex.Common.WebService
Imports Janus.Windows.Ribbon
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " AddColumns "

    ''' <summary>
    ''' Adds grid columns from the entity's field descriptors for groups, companies, contacts and
    ''' custom sub-entities. Notes, history and relationships match a case but add nothing. Any
    ''' other table throws, and the catch only logs that exception.
    ''' </summary>
    Private Sub LayoutAddColumnsFieldDescriptors()

        Try
            ' Grid handlers are detached so adding columns does not raise grid events halfway
            ' through. The Finally block reattaches them on every path, including the
            ' unsupported-table exception.
            GridEXRemoveHandlers()

            Select Case HostTableName
                Case ACTData.ACTTableName.tblNotes
                Case ACTData.ACTTableName.tblHistory
                Case ACTData.ACTTableName.tblGroups
                    Gallanex.Common.Classes.Groups.AddColumnsFromFieldDescriptors(HostFramework, Me.usrGridExGeneric.GridEX, False)
                Case ACTData.ACTTableName.tblCompanies
                    Gallanex.Common.Classes.Companies.AddColumnsFromFieldDescriptors(HostFramework, Me.usrGridExGeneric.GridEX, False)
                Case ACTData.ACTTableName.tblContacts
                    Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.usrGridExGeneric.GridEX, False, False)
                Case ACTData.ACTTableName.tblRelationships
                Case ACTData.ACTTableName.tblCustomSubEntity
                    Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.usrGridExGeneric.GridEX, EntityManager, False, False)
                Case Else
                    Throw New Exception("OpenCustomizeColumns Error: DatabasesType is not supported. Type=" & Me.HostTableName.ToString)
            End Select

        Catch ex As Exception
            LogError.Write(ex, "LayoutAddColumns")
        Finally
            GridEXAddHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the default column set for the host table, then saves the grid layout and reloads
    ''' it. Activities and opportunities match a case but add no columns. Contacts shown in picker
    ''' mode get the picker column set instead of the normal one.
    ''' </summary>
    Private Sub LayoutAddColumnsDefault()
        Try
            GridEXRemoveHandlers()

            Select Case HostTableName
                Case ACTData.ACTTableName.tblActivities
                Case ACTData.ACTTableName.tblContacts
                    If EntityViewMode = GallanexEnumorators.EntityViewMode.ContactPicker Then
                        Gallanex.Common.Classes.Contacts.AddColumnsForDefaultLayoutPicker(HostFramework, Me.usrGridExGeneric.GridEX, True)
                    Else
                        Gallanex.Common.Classes.Contacts.AddColumnsForDefaultLayout(HostFramework, Me.usrGridExGeneric.GridEX, True)
                    End If
                Case ACTData.ACTTableName.tblRelationships
                    Gallanex.Common.Classes.Relationships.AddColumnsForDefaultLayout(HostFramework, Me.usrGridExGeneric.GridEX, True)
                Case ACTData.ACTTableName.tblCompanies
                    Gallanex.Common.Classes.Companies.AddColumnsForDefaultLayout(HostFramework, Me.usrGridExGeneric.GridEX, True)
                Case ACTData.ACTTableName.tblCustomSubEntity
                    Gallanex.Common.Classes.CustomSubEntity.AddColumnsForDefaultLayout(HostFramework, Me.usrGridExGeneric.GridEX, EntityManager, True)
                Case ACTData.ACTTableName.tblGroups
                    Gallanex.Common.Classes.Groups.AddColumnsForDefaultLayout(HostFramework, Me.usrGridExGeneric.GridEX, True)
                Case ACTData.ACTTableName.tblHistory
                    Gallanex.Common.Classes.Histories.AddColumnsForDefaultLayout(HostFramework, Me.usrGridExGeneric.GridEX, True)
                Case ACTData.ACTTableName.tblNotes
                    Gallanex.Common.Classes.Notes.AddColumnsForDefaultLayout(HostFramework, Me.usrGridExGeneric.GridEX, True)
                Case ACTData.ACTTableName.tblOpportunities
            End Select

            ' Handlers are reattached before the save and load so those steps run with the grid
            ' wired as usual.
            GridEXAddHandlers()

            LayoutSaveGridEx()
            ' The flag stays True only while LayoutLoadGridEx runs. The inner Finally clears it
            ' even if the load throws, so the flag is never left set afterwards.
            LayoutDefaultBuilding = True
            Try
                LayoutLoadGridEx()
            Finally
                LayoutDefaultBuilding = False
            End Try

        Catch ex As Exception
            LogError.Write(ex, "LayoutAddColumnsDefault")
            ' Reattaches handlers when a failure happens before the normal reattach step, so the
            ' grid is not left without its handlers.
            GridEXAddHandlers()
        End Try
    End Sub

#End Region

#Region " LayoutGridEx Picklist "

    ''' <summary>
    ''' Refills the grid-layout combo with the entity's *.Layout files from the shared preference
    ''' folder, or from the current database folder when preferences are not shared. It then
    ''' reselects the layout in use for the current view mode.
    ''' </summary>
    Public Sub LoadGridExLayoutList()
        Try
            'Get the current selected
            Dim iCurrentIndex As Integer

            ' The change handler is detached while the list is rebuilt. Clearing and reselecting
            ' items would otherwise fire cboLayoutsGridEx_SelectedIndexChanged, which saves and
            ' reloads layouts.
            If Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox Is Nothing = False Then RemoveHandler Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf cboLayoutsGridEx_SelectedIndexChanged
            If Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox Is Nothing = False Then
                Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.DisplayMember = "Text"
                Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.ValueMember = "Value"
                Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.DataMember = "Value"
            End If

            'Enumerate the files.
            Dim sPath As String = String.Empty
            If PreferencesEntity.SharedPreferences Then
                sPath = PreferencesEntity.PreferenceFolderShared
            Else
                sPath = Preferences.CurrentDatabaseFolder
            End If
            Dim directInfo As DirectoryInfo = New DirectoryInfo(sPath)
            ' GetFiles matches on Me.EntityName, and the loop below keeps a file only if its name
            ' starts with PreferencesEntity.EntityName plus a dot, compared in upper case.
            Dim layoutFiles As FileInfo() = directInfo.GetFiles(Me.EntityName & "*.Layout")

            'Clear the list
            iCurrentIndex = Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.SelectedIndex
            ' The old selected index is kept in iCurrentIndex before clearing. It stays the
            ' fallback when no file matches the current layout name.
            Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.Items.Clear()

            For Each layoutFile As FileInfo In layoutFiles
                If layoutFile.Name.ToUpper.StartsWith(PreferencesEntity.EntityName.ToUpper & ".") Then
                    Try
                        ' Gets the display text from the part between the entity prefix and the
                        ' next dot. For entity "Orders", "Orders.Summary.Layout" gives "Summary",
                        ' and "Orders.a.b.Layout" gives "a". The result then goes through
                        ' ProperCase.
                        Dim sNameNice As String = layoutFile.Name.Substring(PreferencesEntity.EntityName.Length + 1)
                        sNameNice = sNameNice.Substring(0, sNameNice.IndexOf("."))
                        sNameNice = Gallanex.Common.Utilities.Strings.ProperCase(sNameNice)
                        Dim Item As New Janus.Windows.EditControls.UIComboBoxItem
                        Item.Text = sNameNice
                        ' The item's Value holds the full file name. The change handler copies it
                        ' into the current layout name.
                        Item.Value = layoutFile.Name
                        Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.Items.Add(Item)

                        ' Split-screen and list-only views each keep their own layout name. The
                        ' file matching the name for the current mode becomes the selection, with
                        ' its index taken as Count - 1 right after the add.
                        If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.SplitScreen Then
                            If layoutFile.Name.ToUpper = Me.CurrentGridExLayoutFileNameBothView.ToUpper Then
                                iCurrentIndex = Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.Items.Count - 1
                            End If
                        Else
                            If layoutFile.Name.ToUpper = Me.CurrentGridExLayoutFileNameListView.ToUpper Then
                                iCurrentIndex = Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.Items.Count - 1
                            End If
                        End If

                    Catch ex As Exception
                        'NA
                    End Try
                End If
            Next

            'Set the selected
            If iCurrentIndex >= Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.Items.Count Then
                ' Clamps a stale index to the last item. For an empty list, Count - 1 is -1, which
                ' leaves nothing selected.
                Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.SelectedIndex = Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.Items.Count - 1
            Else
                Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.SelectedIndex = iCurrentIndex
            End If

            'Allow the people to write their own layout name
            Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
            ' Makes the combo editable so a typed name can arrive with no SelectedItem. The change
            ' handler treats that case as a request for a new layout.
            Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).IsEditableControl = InheritableBoolean.True

            ' Reattached only after the selection is set, so the rebuild itself fires no layout
            ' switch.
            AddHandler Me.UiCommandManager1.Commands(Me.mnuLayoutGridexDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf cboLayoutsGridEx_SelectedIndexChanged

        Catch ex As System.Exception
            LogError.Write(ex, "LoadGridExLayoutList")
        End Try
    End Sub

    ''' <summary>
    ''' Does the same job as LoadGridExLayoutList for the details layouts (*.DLY). It returns at
    ''' once when the combo box does not exist yet. There is a single current details file name for
    ''' all view modes.
    ''' </summary>
    Public Sub LoadDetailsLayoutList()
        Try
            If Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox Is Nothing Then Exit Try

            'save the current file
            Dim iCurrentIndex As Integer
            RemoveHandler Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf cboLayoutsDetails_SelectedIndexChanged

            Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.DisplayMember = "Text"
            Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.ValueMember = "Value"
            Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.DataMember = "Value"

            ' Runs CurrentLayoutFileExists on the current details layout path in the shared
            ' preference folder before the folder is enumerated.
            CurrentLayoutFileExists(Preferences.PreferenceFolderShared & CurrentDetailsLayoutFileName)

            'Enumerate the files.
            Dim sPath As String = String.Empty
            If PreferencesEntity.SharedPreferences Then
                sPath = PreferencesEntity.PreferenceFolderShared
            Else
                sPath = Preferences.CurrentDatabaseFolder
            End If
            Dim directInfo As DirectoryInfo = New DirectoryInfo(sPath)
            Dim layoutFiles As FileInfo() = directInfo.GetFiles(Me.EntityName & "*.DLY")

            'Clear the list
            iCurrentIndex = Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.SelectedIndex
            Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.Items.Clear()

            For Each layoutFile As FileInfo In layoutFiles
                ' Uses the same prefix filter and display-name rule as the grid list: text between
                ' the entity prefix and the next dot, passed through ProperCase.
                If layoutFile.Name.ToUpper.StartsWith(PreferencesEntity.EntityName.ToUpper & ".") Then
                    Try
                        Dim sNameNice As String = layoutFile.Name.Substring(PreferencesEntity.EntityName.Length + 1)
                        sNameNice = sNameNice.Substring(0, sNameNice.IndexOf("."))
                        sNameNice = Gallanex.Common.Utilities.Strings.ProperCase(sNameNice)
                        Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem(sNameNice, layoutFile.Name))

                        If layoutFile.Name.ToUpper = Me.CurrentDetailsLayoutFileName.ToUpper Then
                            iCurrentIndex = Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.Items.Count - 1
                        End If

                    Catch ex As Exception
                        'na
                    End Try
                End If
            Next

            'Set the selected
            If iCurrentIndex >= Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.Items.Count Then
                Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.SelectedIndex = Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.Items.Count - 1
            Else
                Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.SelectedIndex = iCurrentIndex
            End If

            Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).IsEditableControl = InheritableBoolean.True

            AddHandler Me.UiCommandManager1.Commands(Me.mnuLayoutDetailsDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf cboLayoutsDetails_SelectedIndexChanged

        Catch ex As System.Exception
            LogError.Write(ex, "LoadDetailsLayoutList")
        End Try
    End Sub

    ''' <summary>
    ''' Handles a change in the details-layout combo. A listed item sets the current details file
    ''' name from the item's Value. A typed name with no matching item offers to create a layout,
    ''' but only to users allowed to modify the database. In every path that does not exit early,
    ''' the details panel controls are then rebuilt.
    ''' </summary>
    Private Sub cboLayoutsDetails_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            If CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedItem Is Nothing Then
                If CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedValue Is Nothing = False Then
                    Dim sValue As String = CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedValue.ToString
                    If ACTData.CanUserModifyDatabase(Me.HostFramework) Then
                        Dim iLayout As Integer = MessageBox.Show("Layout named '" & sValue & "' was not found." & ControlChars.Cr & ControlChars.Cr & "Do you want to create one now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If iLayout = DialogResult.Yes Then
                            ' For entity "Orders" and typed text "Summary", the new file is
                            ' "Orders.Summary.dly" in the shared preference folder. The file name
                            ' without the folder becomes the current details layout.
                            Me.CurrentLayoutFileExists(Preferences.PreferenceFolderShared & Me.EntityName & "." & sValue & ".dly")
                            Me.CurrentDetailsLayoutFileName = Me.EntityName & "." & sValue & ".dly"

                            ' Rebuilding the list reselects the new name if a matching file is now
                            ' on disk. The handler is detached during the rebuild, so this does
                            ' not recurse.
                            Me.LoadDetailsLayoutList()
                        End If
                    Else
                        MessageBox.Show("Layout named '" & sValue & "' was not found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Question)
                        ' Exits before SplitContainerControlsAdd, so the details panel is left as
                        ' it was. Answering No instead falls through and rebuilds the panel with
                        ' the unchanged layout name.
                        Exit Sub
                    End If

                End If
            Else
                Me.CurrentDetailsLayoutFileName = CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedItem.Value.ToString
            End If

            SplitContainerControlsAdd(True)

        Catch ex As System.Exception
            LogError.Write(ex, "cboLayoutsDetails_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Handles a change in the grid-layout combo. It saves the outgoing layout, then records the
    ''' new file name for the current view mode. It then reloads the grid and data, syncs the filter
    ''' UI, and falls back to the default columns if the loaded layout shows none.
    ''' </summary>
    Private Sub cboLayoutsGridEx_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            'Save current selected layout
            LayoutSaveGridEx()

            'Is the layout being selected by the combobox?
            If CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedItem Is Nothing Then
                'Must be the user has entered their own layout name.
                Dim sValue As String = CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedValue.ToString
                ' A typed name with no matching item reaches this point. Only users allowed to
                ' modify the database are offered a new layout; others get a message and the
                ' handler returns.
                If ACTData.CanUserModifyDatabase(Me.HostFramework) Then
                    Dim iLayout As Integer = MessageBox.Show("Column layout named '" & sValue & "' was not found." & ControlChars.Cr & ControlChars.Cr & "Do you want to create one now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If iLayout = DialogResult.Yes Then

                        If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.SplitScreen Then
                            ' For entity "Orders" and text "Summary", the name becomes
                            ' "Orders.Summary.layout". Only the name for the active mode (split
                            ' screen or list) changes.
                            Me.CurrentGridExLayoutFileNameBothView = Me.EntityName & "." & sValue & ".layout"
                        Else
                            Me.CurrentGridExLayoutFileNameListView = Me.EntityName & "." & sValue & ".layout"
                        End If

                        ' With the new name already set, the grid is saved, then loaded, and the
                        ' list is rebuilt from disk. The refresh follows those steps.
                        LayoutSaveGridEx()
                        LayoutLoadGridEx()
                        Me.LoadGridExLayoutList()
                        RefreshList()
                    End If
                Else
                    MessageBox.Show("Layout named '" & sValue & "' was not found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Question)
                    Exit Sub
                End If
            Else

                'Set the next layout.
                If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.SplitScreen Then
                    ' The selected item's Value is the full file name stored by
                    ' LoadGridExLayoutList. The branch taken here does not depend on the
                    ' shared-preference flag.
                    If PreferencesEntity.SharedPreferences Then
                        Me.CurrentGridExLayoutFileNameBothView = CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedItem.Value.ToString
                    Else
                        Me.CurrentGridExLayoutFileNameBothView = CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedItem.Value.ToString
                    End If
                Else
                    If PreferencesEntity.SharedPreferences Then
                        Me.CurrentGridExLayoutFileNameListView = CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedItem.Value.ToString
                    Else
                        Me.CurrentGridExLayoutFileNameListView = CType(sender, Janus.Windows.EditControls.UIComboBox).SelectedItem.Value.ToString
                    End If
                End If

            End If

            ' Also runs after a declined or completed create, so the grid always ends up showing
            ' the layout the current name points to.
            LayoutLoadGridEx()
            RefreshList()

            ' With the automatic filter row, the filter row UI is updated and the separate filter
            ' panel is closed. Otherwise the query panel is updated only when the root table has a
            ' filter applied.
            If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                UpdateFilterRowUI(Me.usrGridExGeneric.GridEX.FilterMode)
                Me.usrGridExGeneric.uiPanelFilter.Closed = True
            Else
                If Me.usrGridExGeneric.GridEX.RootTable.FilterApplied Is Nothing = False Then UpdateQueryPanelUI(False)
            End If

            Try
                Dim bFound As Boolean = False

                ' Stops at the first visible column. A layout with every column hidden, or no
                ' columns, triggers the default column set so the grid never appears empty. Errors
                ' here are ignored.
                For Each c As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If c.Visible = True Then
                        bFound = True
                        Exit For
                    End If
                Next

                If bFound = False Then
                    LayoutAddColumnsDefault()
                End If

            Catch ex As Exception
                'na
            End Try

        Catch ex As Exception
            LogError.Write(ex, "cboLayoutsGridEx_SelectedIndexChanged")
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Bulk-creates custom sub-entity records linked to randomly chosen contacts, with random
    ''' "Donation Number", "Amount" and "Date" field values. It shows a message when done. The loop
    ''' count comes from the number of contacts, which replaces the initial 10000.
    ''' </summary>
    Private Sub Add100000()
        Dim conts As ContactList
        Dim iMax, iStart As Integer
        Dim r As Random = New Random(Now.Millisecond)
        iStart = 1
        iMax = 10000
        Dim i As Integer = 1
        conts = HostFramework.Contacts.GetContacts(Nothing)
        iMax = conts.Count

        ' The loop body runs once for each value of i from 2 up to the contact count. With 5
        ' contacts it runs 4 times, and with 0 or 1 contacts it does not run at all.
        Do While i < iMax
            i += 1
            ' RandomNumber's upper bound is exclusive, so iContact lies in 0 to count - 1. That
            ' makes it a valid index into conts for the SetContacts call below.
            Dim iContact As Integer = RandomNumber(iMax, 0)
            Dim iAmount As Integer = RandomNumber(iMax, 0)
            Dim dDate As Date = RandomDate(Now)
            ' EntityManager is cast to the typed custom entity manager to create the record.
            ' Fields are then set through descriptors looked up by display string.
            Dim custEntity As Act.Framework.CustomEntities.CustomSubEntity = CType(CType(EntityManager, CustomEntityManager(Of CustomSubEntityGallanex)).CreateEntity(), Act.Framework.CustomEntities.CustomSubEntity)

            CType(Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Donation Number", EntityManager), MutableEntityFieldDescriptor).SetValue(custEntity, iContact)
            CType(Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Amount", EntityManager), MutableEntityFieldDescriptor).SetValue(custEntity, Convert.ToDecimal(iAmount))
            CType(Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Date", EntityManager), MutableEntityFieldDescriptor).SetValue(custEntity, dDate)
            custEntity.SetContacts(HostFramework.Contacts.GetContactAsContactList(conts(iContact)))
            custEntity.Update()
        Loop

        MessageBox.Show("added!")
    End Sub

    ''' <summary>
    ''' Returns a date between StartDate and the day before today. If StartDate is ten days ago,
    ''' Next(0, 10) gives 0 to 9 days to add. If StartDate is not a date, the function returns the
    ''' default Date value.
    ''' </summary>
    Public Function RandomDate(ByVal StartDate As Object) As Date
        Dim D1 As Date
        Dim LastDay As Long

        If IsDate(StartDate) Then
            D1 = CDate(StartDate)
            LastDay = DateDiff(DateInterval.Day, D1, Now)
            LastDay = New Random(Now.Millisecond).Next(0, CInt(LastDay))
            D1 = DateAdd(DateInterval.Day, LastDay, D1)
            RandomDate = D1
        End If
    End Function

    ''' <summary>
    ''' Returns a value from MinNumber up to, but not including, MaxNumber. Arguments given in
    ''' reverse order are swapped first, so (3, 7) and (7, 3) both draw from 3 to 6.
    ''' </summary>
    Public Function RandomNumber(ByVal MaxNumber As Integer, Optional ByVal MinNumber As Integer = 0) As Integer
        ' The Static generator is created on the first call and reused on later calls on the same
        ' instance. Repeated calls therefore continue one sequence instead of reseeding each time.
        Static r As Random = New Random(Now.Millisecond)
        Dim TMPNumber As Integer
        If MinNumber > MaxNumber Then
            TMPNumber = MinNumber
            MinNumber = MaxNumber
            MaxNumber = TMPNumber
        End If
        Return r.Next(MinNumber, MaxNumber)
    End Function

#Region " SplitContainer Code "

    ''' <summary>
    ''' Switches among split-screen, details-only and list-only views. It first commits the current
    ''' record state, then sets the menu checks and collapsed panels. It then adds the details
    ''' controls, saves or restores the dock panel layouts, and hides the pull buttons.
    ''' </summary>
    Private Sub SplitContainerSetViewMode(SplitterMode As GallanexEnumorators.SplitterMode, RefreshUI As Boolean)
        Try
            ' With no current record, it moves to the first record. An empty list gets a new item,
            ' and otherwise the current item is saved before the view changes.
            If EntityBindingSource Is Nothing = False Then
                If EntityBindingSource.Current Is Nothing Then
                    MoveFirst()
                ElseIf EntityBindingSource.Count = 0 Then
                    SubItemNew()
                Else
                    SubItemSave(EntityBindingSource, New EventArgs)
                End If
            End If

            Select Case SplitterMode
                Case GallanexEnumorators.SplitterMode.SplitScreen

                    CurrentGridExLayoutFileNameBothView = CurrentGridExLayoutFileNameBothView
                    If EntityBindingSource Is Nothing = False Then RefreshDataBindings(False)

                    mnuViewDetails.IsChecked = False
                    mnuViewList.IsChecked = False
                    mnuViewBoth.IsChecked = True
                    SplitContainer1.Panel1Collapsed = False
                    SplitContainer1.Panel2Collapsed = False
                    ' Keeps both panes usable. If the splitter sits within 20 pixels of either
                    ' edge, it is reset to half the control width. For example, with width 800 and
                    ' distance 10, or distance 790, it moves to 400.
                    If SplitContainer1.SplitterDistance < 20 Then
                        SplitContainerSetSize(Me.Width / 2)
                    End If
                    If Me.Width - SplitContainer1.SplitterDistance < 20 Then
                        SplitContainerSetSize(Me.Width / 2)
                    End If

                Case GallanexEnumorators.SplitterMode.DetailsScreen

                    mnuViewDetails.IsChecked = True
                    mnuViewList.IsChecked = False
                    mnuViewBoth.IsChecked = False
                    SplitContainer1.Panel1Collapsed = False
                    ' Panel1 holds the details pane and Panel2 the list, which matches the mapping
                    ' in SplitContainerGetViewMode.
                    SplitContainer1.Panel2Collapsed = True

                Case GallanexEnumorators.SplitterMode.ListScreen

                    CurrentGridExLayoutFileNameListView = CurrentGridExLayoutFileNameListView
                    If EntityBindingSource Is Nothing = False Then RefreshDataBindings(False)

                    mnuViewDetails.IsChecked = False
                    mnuViewList.IsChecked = True
                    mnuViewBoth.IsChecked = False
                    ' Panel2 is expanded before Panel1 is collapsed. A WinForms SplitContainer
                    ' cannot have both panels collapsed, so the two flags are never both True.
                    SplitContainer1.Panel2Collapsed = False
                    SplitContainer1.Panel1Collapsed = True

            End Select

            If Not SplitContainer1.Panel1Collapsed Then SplitContainerControlsAdd(False)
            If Not usrSubEntityItemEditGallanex Is Nothing Then usrSubEntityItemEditGallanex.SplitContainerViewMode = SplitterMode

            'reset if one of the panels is collapsed
            If SplitContainer1.Panel1Collapsed = False And SplitContainer1.Panel2Collapsed = True Then
                'Panel Layout Settings.
                'save everything first
                PanelSaveLayouts(Preferences.PanelLayoutsFileName(Me.EntityName), UiPanelManager1)
                PanelStates(True, UiPanelManager1)
            Else
                PanelLoadLayouts(Preferences.PanelLayoutsFileName(Me.EntityName), UiPanelManager1)
                If EntityViewMode = GallanexEnumorators.EntityViewMode.NextPrevious Then
                    PanelStates(True, UiPanelManager1)
                Else
                    PanelStates(False, UiPanelManager1)
                End If

            End If

            Me.pbPullDown.Visible = False
            Me.pbPullUp.Visible = False
            Me.pbPullRight.Visible = False
            Me.pbPullLeft.Visible = False

        Catch ex As Exception
            LogError.Write(ex, "SplitContainerSetViewMode")
        End Try
    End Sub

    ''' <summary>
    ''' Derives the view mode from which split-container panels are collapsed. ListScreen is the
    ''' fallback, and the enum's default value is returned only if reading the panels throws.
    ''' </summary>
    Private Function SplitContainerGetViewMode() As GallanexEnumorators.SplitterMode
        Try
            If Not SplitContainer1.Panel1Collapsed And Not SplitContainer1.Panel2Collapsed Then
                Return GallanexEnumorators.SplitterMode.SplitScreen
            ElseIf Not SplitContainer1.Panel1Collapsed And SplitContainer1.Panel2Collapsed Then
                Return GallanexEnumorators.SplitterMode.DetailsScreen
            ElseIf SplitContainer1.Panel1Collapsed And Not SplitContainer1.Panel2Collapsed Then
                Return GallanexEnumorators.SplitterMode.ListScreen
            End If
            Return GallanexEnumorators.SplitterMode.ListScreen
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerGetViewMode")
        End Try
    End Function

    ''' <summary>
    ''' Moves the binding source to the given record, looked up by its ID. When the position already
    ''' matches, setting Position again raises no change, so ResetCurrentItem forces the bound
    ''' controls to refresh. A Nothing record does nothing.
    ''' </summary>
    Private Sub SplitContainerSetRecordPosition(ByVal cSubEntity As CustomSubEntityGallanex)
        Try
            If cSubEntity Is Nothing Then Exit Try
            If EntityBindingSource.Position = EntityList.IndexOfKey(cSubEntity.ID) Then
                EntityBindingSource.ResetCurrentItem()
            Else
                EntityBindingSource.Position = EntityList.IndexOfKey(cSubEntity.ID)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SplitContainerSetRecordPosition")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the four pull buttons centred on the split-container edges after a resize. For a width
    ''' of 600 and a 20-pixel button, pbPullDown goes to x = 300 - 10 = 290. Layout errors during
    ''' resize are ignored.
    ''' </summary>
    Private Sub SplitContainer1_Resize(sender As Object, e As EventArgs) Handles SplitContainer1.Resize
        Try
            pbPullDown.Location = New Point(((SplitContainer1.Width / 2) - (pbPullDown.Width / 2)), 0)
            pbPullUp.Location = New Point(((SplitContainer1.Width / 2) - (pbPullDown.Width / 2)), SplitContainer1.Panel1.Height - pbPullUp.Height)
            pbPullRight.Location = New Point(0, ((SplitContainer1.Height / 2) - (pbPullRight.Height / 2)))
            pbPullLeft.Location = New Point(SplitContainer1.Panel1.Width - pbPullLeft.Width, ((SplitContainer1.Height / 2) - (pbPullLeft.Height / 2)))
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
