''' <summary>
''' A dialog that lets the user choose which tabs appear on a host tab control, and in what order.
''' Two TabControls hold the state: tcVisible is the caller's live control, and tcHidden holds pages
''' that are currently hidden. The lbVisible and lbHidden list boxes mirror those two controls, and
''' FillTabList rebuilds them after every change. Selecting an item selects the matching page, and
''' the button handlers then show, hide, reorder, add, rename or delete that selected page. The
''' checkbox preferences are written as soon as they change, while OK saves dtTabsTable through
''' TabIndicators.
''' </summary>
Public Class wzdTabControlAct

    Inherits CustomControls.FormGallanex
    'set up the variables
    Dim HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Holds pages the user has hidden; it is either supplied by the caller or created empty in the
    ''' constructor, so it is never Nothing after construction.
    ''' </summary>
    Private tcHidden As TabControl
    ''' <summary>
    ''' The caller's own TabControl, so every show, hide, move, add, rename or delete applies to it
    ''' immediately rather than on OK.
    ''' </summary>
    Private tcVisible As TabControl
    ''' <summary>
    ''' Supplies display names for built-in tabs through TabIndicators.GetTabDisplayName, and is
    ''' what uiBtnOK_Click saves.
    ''' </summary>
    Private dtTabsTable As DataTable
    ''' <summary>
    ''' Preference store read in the constructor and written by the checkbox handlers, with keys
    ''' prefixed by the current database.
    ''' </summary>
    Private ImpactPreferences As Preferences_Impact
    ''' <summary>
    ''' Defaults to the contact table, but the constructor always overwrites it with the caller's
    ''' value, which is then used in the ImageSizeTab preference key.
    ''' </summary>
    Dim hostTableName As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT
    ''' <summary>
    ''' MultiLine, AutoFill and TabLocation are fixed flags that always return False.
    ''' </summary>
    ReadOnly Property MultiLine() As Boolean
        Get
            Return False
        End Get

    End Property
    ReadOnly Property AutoFill() As Boolean
        Get
            Return False
        End Get

    End Property
    ReadOnly Property TabLocation() As Boolean
        Get
            Return False
        End Get

    End Property
    ''' <summary>
    ''' Setup order matters: fields are stored before the preference reads and before
    ''' FillTabListdefaults, because both use HostFramework, tcVisible and tcHidden.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal tabControl As TabControl,
                   ByVal tabControlHidden As TabControl, ByVal dttabsTable As DataTable, ImpactPreferences As Preferences_Impact, ByVal hostTableName As ACTData.ACTTableName)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        tcVisible = tabControl
        ' A missing hidden control is replaced by an empty one so the later TabPages lookups and
        ' Adds never act on Nothing.
        If tabControlHidden Is Nothing Then
            tcHidden = New TabControl
        Else
            tcHidden = tabControlHidden

        End If
        Me.dtTabsTable = dttabsTable
        Me.ImpactPreferences = ImpactPreferences
        Me.hostTableName = hostTableName

        ' Show and Hide start disabled until a list selection enables them in the
        ' SelectedIndexChanged handlers.
        uiBtnShow.Enabled = False
        uiBtnHide.Enabled = False
        ' Preferences are compared with the exact string "TRUE", which is what
        ' Boolean.ToString.ToUpper produces in the checkbox handlers. Setting Checked here raises
        ' CheckedChanged, which writes the same "TRUE" value back.
        If ImpactPreferences.GetValue(HostFramework.CurrentDatabase & "." & Me.hostTableName.ToString & ".ImageSizeTab.Large") = "TRUE" Then
            chkLarge.Checked = True
        End If


        If ImpactPreferences.GetValue(HostFramework.CurrentDatabase & ".HideTimelineTab.Switch") = "TRUE" Then
            chkTimelineTab.Checked = True
        End If
        If ImpactPreferences.GetValue(HostFramework.CurrentDatabase & ".HideMarketingAutomationTab.Switch") = "TRUE" Then
            chkMarketing.Checked = True
        End If
        If ImpactPreferences.GetValue(HostFramework.CurrentDatabase & ".HideCampaignTab.Switch") = "TRUE" Then
            chkCampaign.Checked = True
        End If
        ' FillTabListdefaults must run first so that the built-in and custom-entity pages already
        ' exist in tcHidden when FillTabList builds the lists.
        FillTabListdefaults()
        FillTabList()
    End Sub

    ''' <summary>
    ''' Matches the list text against each hidden page's Text and makes that page
    ''' tcHidden.SelectedTab, which uiBtnAdd_Click later moves.
    ''' </summary>
    Private Sub lbHidden_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbHidden.SelectedIndexChanged
        If lbHidden.SelectedIndex <> -1 Then
            For Each tpage As TabPage In tcHidden.TabPages
                If tpage.Text = lbHidden.SelectedItem Then
                    tcHidden.SelectedTab = tpage
                    Exit For
                End If
            Next tpage
            uiBtnShow.Enabled = True
        Else
            uiBtnShow.Enabled = False
            tcHidden.SelectedTab = Nothing
        End If
    End Sub

    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            ' Move Up is only possible from the second item onward. For example, with index 0
            ' selected the button is disabled.
            If lbVisible.SelectedIndex > 0 Then
                uiBtnMoveUp.Enabled = True
            Else
                uiBtnMoveUp.Enabled = False
            End If
            ' This first Move Down check only runs when the list is data-bound; the SelectedTab
            ' block below recalculates both move buttons from Items.Count regardless.
            If lbVisible.DataSource IsNot Nothing Then
                If lbVisible.SelectedIndex + 1 < lbVisible.DataSource.Count Then
                    uiBtnMoveDown.Enabled = True
                Else
                    uiBtnMoveDown.Enabled = False
                End If
            End If


            If lbVisible.SelectedIndex <> -1 Then
                uiBtnEditOptions.Enabled = True
            Else
                uiBtnEditOptions.Enabled = False
            End If
            If lbVisible.SelectedIndex > -1 Then
                For Each tpage As TabPage In tcVisible.TabPages
                    If tpage.Text = lbVisible.SelectedItem Then
                        tcVisible.SelectedTab = tpage
                        Exit For
                    End If
                Next tpage

            End If
            ' With no matching page selected, nothing can be hidden or moved.
            If tcVisible.SelectedTab Is Nothing Then
                uiBtnHide.Enabled = False
                uiBtnMoveDown.Enabled = False
                uiBtnMoveUp.Enabled = False
            Else
                ' For example, with 4 items and index 3 selected, 3 + 1 < 4 is false, so Move Down
                ' is disabled on the last item.
                uiBtnMoveDown.Enabled = lbVisible.SelectedIndex <> -1 AndAlso lbVisible.SelectedIndex + 1 < lbVisible.Items.Count
                uiBtnMoveUp.Enabled = lbVisible.SelectedIndex > 0
                ' Built-in and Custom_ pages can only be hidden, never deleted or renamed.
                ' User-added pages can be deleted or renamed but not hidden, because they would
                ' otherwise leave a hidden page with no built-in meaning.
                If isSystemTab(tcVisible.SelectedTab.Name) Then
                    uiBtnHide.Enabled = IIf(lbVisible.SelectedIndex <> -1, True, False)
                    btnTabDelete.Enabled = False
                    SimpleButton1.Enabled = False
                Else
                    uiBtnHide.Enabled = False
                    btnTabDelete.Enabled = True
                    SimpleButton1.Enabled = True
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "lbVisible_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True for the fixed built-in tab names and for any name starting with Custom_ in any
    ''' letter case. For example, "custom_Projects" returns True and "MyTab" returns False.
    ''' </summary>
    Private Function isSystemTab(ByVal TabName As String) As Boolean
        Select Case TabName
            Case "activitiesTab"
                Return True
            Case "opportunityTab"
                Return True
            Case "historyTab"
                Return True
            Case "notesTab"
                Return True
            Case "libraryTab"
                Return True
            Case "groupsTab"
                Return True
            Case "secondaryTab"
                Return True
            Case "contactAssociationTab"
                Return True
            Case "socialMediaTab"
                Return True
            Case "webContextTab"
                ' webContextTab is created by FillTabListdefaults like the built-ins, but it is
                ' explicitly treated as a non-system tab, so it can be deleted and renamed and not
                ' hidden.
                Return False
        End Select
        ' Both sides are upper-cased, so the prefix test ignores case. FillTabListdefaults names
        ' custom-entity pages with this prefix.
        If TabName.ToUpper.StartsWith("Custom_".ToUpper) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Pressing Enter in the hidden list acts like clicking Show, and marking the key handled stops
    ''' further processing of it.
    ''' </summary>
    Private Sub lbAvail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbHidden.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
            e.Handled = True
        End If
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbHidden.DoubleClick
        uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Shows the selected hidden page. It relies on lbHidden_SelectedIndexChanged having already
    ''' set tcHidden.SelectedTab to the matching page.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnShow.Click
        Try

            If lbHidden.SelectedIndex = -1 Then
                Return
            End If
            ' A new page with the same Name and Text is added to the visible control, rather than
            ' moving the original instance across.
            tcVisible.TabPages.Add(tcHidden.SelectedTab.Name, tcHidden.SelectedTab.Text)
            Dim page As TabPage = tcHidden.SelectedTab
            ' The hidden original is removed by its Name key and then disposed, so each tab exists
            ' in only one of the two controls.
            tcHidden.TabPages.RemoveByKey(page.Name)
            page.Dispose()
            page = Nothing
            FillTabList()
            ' TabPages.Add appends, so the shown page is the last list item, and selecting it runs
            ' the visible-list handler to update the buttons.
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnHide.Click
        Try
            If lbVisible.SelectedIndex = -1 Then
                Return
            End If

            ' Text and Name are captured before the page is disposed, so that an empty replacement
            ' page can be recreated in the hidden control.
            Dim tabText As String = tcVisible.SelectedTab.Text
            Dim tabName As String = tcVisible.SelectedTab.Name
            Dim DeleteArray As New ArrayList
            Dim controlCount = 0
            ' Controls are collected first because removing controls while enumerating the same
            ' Controls collection would change it mid-loop.
            For Each ctr As Control In tcVisible.SelectedTab.Controls
                DeleteArray.Add(ctr)
                controlCount += 1
            Next
            'delete all controls on the tab
            For i As Integer = 0 To DeleteArray.Count - 1
                Dim ctrDelete As Control = DirectCast(DeleteArray(i), Control)
                tcVisible.SelectedTab.Controls.Remove(ctrDelete)
                ctrDelete.Dispose()
            Next
            ' Each direct child is removed and disposed, which also disposes its nested controls.
            ' Anything still left here stops the hide, and the tab stays visible.
            If tcVisible.SelectedTab.Controls.Count <> 0 Then
                ' The hide is abandoned here, and the tab stays in tcVisible with its child
                ' controls already removed.
                MessageBox.Show("Could not delete at this time. Controls still exist.", "Impact")
                Return
            End If
            ' The visible page is disposed, and a fresh empty page with the same Text and Name
            ' goes into tcHidden. This keeps it available to Show again and keeps
            ' FillTabListdefaults from adding a duplicate.
            Dim page As TabPage = tcVisible.SelectedTab
            tcVisible.TabPages.RemoveByKey(page.Name)
            page.Dispose()
            page = Nothing
            Dim pgNew As TabPage = New TabPage()
            pgNew.Text = tabText
            pgNew.Name = tabName
            tcHidden.TabPages.Add(pgNew)
            FillTabList()
            ' Reselects the hidden tab case-insensitively by its text. This raises
            ' lbHidden_SelectedIndexChanged, which enables Show so the hide can be undone at once.
            For Each item As String In lbHidden.Items
                If item.ToUpper = tabText.ToUpper Then
                    lbHidden.SelectedItem = item
                    Exit For
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim page As TabPage = Nothing
            Dim index As Integer = 0
            ' The list and the TabPages share one order because FillTabList builds the list in
            ' TabPages order, so the list index also serves as the page index.
            If lbVisible.SelectedIndex > 0 Then
                page = tcVisible.SelectedTab
                ' Example: with the page at index 3 selected, the page is removed and reinserted
                ' at index 2.
                index = tcVisible.SelectedIndex - 1
                tcVisible.TabPages.Remove(tcVisible.SelectedTab)
                tcVisible.TabPages.Insert(index, page)
                FillTabList()
                ' FillTabList restores the old selection index, so the new index is set afterward
                ' to keep the moved tab selected.
                lbVisible.SelectedIndex = index
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim page As TabPage = Nothing
            Dim index As Integer = 0
            ' Example: with 5 pages and index 1 selected, the page is removed (leaving 4) and
            ' inserted at index 2, one place later. The last item is excluded by this check.
            If lbVisible.SelectedIndex < lbVisible.Items.Count - 1 Then
                page = tcVisible.SelectedTab
                index = tcVisible.SelectedIndex + 1
                tcVisible.TabPages.Remove(tcVisible.SelectedTab)
                tcVisible.TabPages.Insert(index, page)
                FillTabList()
                lbVisible.SelectedIndex = index
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnMoveDown_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Ensures each built-in tab and each qualifying custom sub-entity exists exactly once across
    ''' both controls. Any tab missing from both is created in tcHidden, so new tabs start hidden.
    ''' </summary>
    Private Sub FillTabListdefaults()
        Dim newPage As TabPage
        Try


            ' A TabPages lookup by a key that is not present returns Nothing, so the page is added
            ' only when neither control has a page with that Name.
            If tcVisible.TabPages("activitiesTab") Is Nothing And tcHidden.TabPages("activitiesTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "activitiesTab"
                newPage.Text = TabIndicators.GetTabDisplayName(dtTabsTable, newPage.Name)
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("opportunityTab") Is Nothing And tcHidden.TabPages("opportunityTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "opportunityTab"
                newPage.Text = TabIndicators.GetTabDisplayName(dtTabsTable, newPage.Name)
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("historyTab") Is Nothing And tcHidden.TabPages("historyTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "historyTab"
                newPage.Text = TabIndicators.GetTabDisplayName(dtTabsTable, newPage.Name)
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("notesTab") Is Nothing And tcHidden.TabPages("notesTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "notesTab"
                newPage.Text = TabIndicators.GetTabDisplayName(dtTabsTable, newPage.Name)
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("libraryTab") Is Nothing And tcHidden.TabPages("libraryTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "libraryTab"
                newPage.Text = TabIndicators.GetTabDisplayName(dtTabsTable, newPage.Name)
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("groupsTab") Is Nothing And tcHidden.TabPages("groupsTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "groupsTab"
                newPage.Text = TabIndicators.GetTabDisplayName(dtTabsTable, newPage.Name)
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("secondaryTab") Is Nothing And tcHidden.TabPages("secondaryTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "secondaryTab"
                newPage.Text = TabIndicators.GetTabDisplayName(dtTabsTable, newPage.Name)
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("contactAssociationTab") Is Nothing And tcHidden.TabPages("contactAssociationTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "contactAssociationTab"
                newPage.Text = TabIndicators.GetTabDisplayName(dtTabsTable, newPage.Name)
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("socialMediaTab") Is Nothing And tcHidden.TabPages("socialMediaTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "socialMediaTab"
                ' Social Media and Web Context use fixed captions instead of a lookup in
                ' dtTabsTable.
                newPage.Text = "Social Media"
                tcHidden.TabPages.Add(newPage)
            End If
            If tcVisible.TabPages("webContextTab") Is Nothing And tcHidden.TabPages("webContextTab") Is Nothing Then
                newPage = New TabPage
                newPage.Name = "webContextTab"
                newPage.Text = "Web Context"
                tcHidden.TabPages.Add(newPage)
            End If
            Dim hascachedTabs As Boolean = False
            ' Custom sub-entities from the ACT framework become Custom_ pages, except names that
            ' match the relation or extended-entity markers, which are skipped.
            For Each cent As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                If cent.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                    Continue For
                End If
                If cent.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then 'To skip ACT! 17.1 Contact, Activity, Opportunity Extended Entity
                    Continue For
                End If
                If cent.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED_ACTIVITY) Then
                    Continue For
                End If
                If cent.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED_OPPORTUNITY) Then
                    Continue For
                End If
                ' Skips the entity if either control already has a page keyed by Custom_ plus the
                ' display name, Custom_ plus the entity name, or the bare display name, so a
                ' previously saved variant is not duplicated.
                If (tcVisible.TabPages("Custom_" & cent.DisplayName) Is Nothing And tcHidden.TabPages("Custom_" & cent.DisplayName) Is Nothing) And
                   (tcVisible.TabPages("Custom_" & cent.Name) Is Nothing And tcHidden.TabPages("Custom_" & cent.Name) Is Nothing) And
                   (tcVisible.TabPages(cent.DisplayName) Is Nothing And tcHidden.TabPages(cent.DisplayName) Is Nothing) Then
                    newPage = New TabPage
                    newPage.Text = cent.DisplayName
                    ' The Custom_ prefix is what makes isSystemTab treat the page as hide-only,
                    ' and ImageKey keeps the raw entity name.
                    newPage.Name = "Custom_" & cent.Name
                    newPage.ImageKey = cent.Name
                    tcHidden.TabPages.Add(newPage)
                End If
            Next

        Catch ex As Exception
            ' Any exception stops the remaining defaults from being added; it is logged under the
            ' name PopulateTabArray.
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateTabArray")
        End Try
    End Sub
#Region "    Private Method Declarations"

    ''' <summary>
    ''' Rebuilds both lists from the two TabPages collections in their current order, so list
    ''' indexes match page indexes.
    ''' </summary>
    Private Sub FillTabList()
        Dim horig As Integer
        Dim vloc As Integer
        Try
            horig = lbHidden.SelectedIndex
            vloc = lbVisible.SelectedIndex
            ' Clearing the items resets the selections, so the visible index saved above is
            ' restored afterward.
            lbHidden.Items.Clear()
            lbVisible.Items.Clear()

            For Each ipage As TabPage In tcHidden.TabPages
                ' A page with empty Text is listed as its Name in brackets, so it remains visible
                ' and selectable.
                If ipage.Text = String.Empty Then
                    lbHidden.Items.Add("[" & ipage.Name & "]")
                Else
                    lbHidden.Items.Add(ipage.Text)
                End If
            Next

            For Each ipage As TabPage In tcVisible.TabPages
                If ipage.Text = String.Empty Then
                    lbVisible.Items.Add("[" & ipage.Name & "]")
                Else
                    lbVisible.Items.Add(ipage.Text)
                End If
            Next
            ' The old index is restored only if it is still in range. For example, with vloc at 4
            ' and only 4 items left, the selection becomes -1. A vloc of -1 stays -1.
            If lbVisible.Items.Count > vloc Then
                lbVisible.SelectedIndex = vloc
            Else
                lbVisible.SelectedIndex = -1
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateTabArray")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Adds a user-defined tab whose Name and Text are both the entered name; it is not Custom_
    ''' prefixed, so isSystemTab lets it be renamed or deleted.
    ''' </summary>
    Private Sub btnTabAdd_Click(sender As Object, e As EventArgs) Handles btnTabAdd.Click
        Try
            Dim wzd As New wzdTabControlNew(String.Empty)
            If wzd.ShowDialog() = DialogResult.OK Then
                ' The new page is appended to the visible control straight away and is not
                ' recorded in dtTabsTable here.
                tcVisible.TabPages.Add(wzd.getTabName, wzd.getTabName)
                FillTabList()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Renames the selected page. The dialog is seeded with the current caption and only Text
    ''' changes, so the Name key used by every lookup stays the same.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        Try
            Dim wzd As New wzdTabControlNew(tcVisible.SelectedTab.Text)
            If wzd.ShowDialog() = DialogResult.OK Then
                tcVisible.SelectedTab.Text = wzd.getTabName
                FillTabList()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected user-defined tab permanently. Unlike Hide, no replacement page is
    ''' placed in tcHidden.
    ''' </summary>
    Private Sub btnTabRemove_Click(sender As Object, e As EventArgs) Handles btnTabDelete.Click
        Try
            Dim ctrArray As ArrayList = New ArrayList
            ' controlArray gathers every descendant control with children ahead of their parents,
            ' so each nested control is disposed before its container.
            ctrArray = controlArray(ctrArray, tcVisible.SelectedTab)
            'delete all controls on the tab
            For i As Integer = 0 To ctrArray.Count - 1
                Dim ucCtr As Control = ctrArray.Item(i)
                ucCtr.Dispose()
            Next
            ' Disposing a control detaches it from its parent, so a non-empty Controls collection
            ' means something could not be released, and the page is kept.
            If tcVisible.SelectedTab.Controls.Count <> 0 Then
                MessageBox.Show("Could not delete at this time. Controls still exist.", "Impact")
                Return
            End If
            'find the selected page
            Dim pg As TabPage = tcVisible.SelectedTab
            'remove it from the control
            tcVisible.TabPages.RemoveByKey(pg.Name)
            pg.Dispose()
            pg = Nothing
            FillTabList()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnTabRemove_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Recursively appends each descendant of the control to ctrArray and returns the same list.
    ''' For example, a page holding a Panel that contains a TextBox yields TextBox, then Panel.
    ''' </summary>
    Private Function controlArray(ByVal ctrArray As ArrayList, ByVal control As Control) As ArrayList
        Try
            For Each ctr As Control In control.Controls
                ' Recursion runs before the Add, which is what puts children ahead of their
                ' parent.
                If ctr.HasChildren Then
                    controlArray(ctrArray, ctr)
                End If
                ctrArray.Add(ctr)
            Next
            Return ctrArray
        Catch ex As Exception
            ' After the message, the function ends with no Return, so it yields Nothing; the
            ' caller's later use of the result then raises an exception into the caller's own
            ' handler.
            MessageBox.Show(ex.Message, "controlArray")
        End Try

    End Function

    ''' <summary>
    ''' OK saves the tab table under the fixed contact detail view name. Page changes and checkbox
    ''' preferences have already been applied by this point.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        TabIndicators.SaveTabPreferenceFile(dtTabsTable, "Act.UI.IContactDetailView", ImpactPreferences)

        ' Setting DialogResult before Close lets a ShowDialog caller see OK.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Each checkbox writes "TRUE" or "FALSE" as soon as it changes, using the same
    ''' database-prefixed key that the constructor reads.
    ''' </summary>
    Private Sub chkTimelineTab_CheckedChanged(sender As Object, e As EventArgs) Handles chkTimelineTab.CheckedChanged
        ImpactPreferences.SetValue(HostFramework.CurrentDatabase & ".HideTimelineTab.Switch", chkTimelineTab.Checked.ToString.ToUpper)
    End Sub

    Private Sub chkMarketing_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarketing.CheckedChanged
        ImpactPreferences.SetValue(HostFramework.CurrentDatabase & ".HideMarketingAutomationTab.Switch", chkMarketing.Checked.ToString.ToUpper)
    End Sub

    Private Sub chkCampaign_CheckedChanged(sender As Object, e As EventArgs) Handles chkCampaign.CheckedChanged
        ImpactPreferences.SetValue(HostFramework.CurrentDatabase & ".HideCampaignTab.Switch", chkCampaign.Checked.ToString.ToUpper)
    End Sub

    ''' <summary>
    ''' Unlike the other switches, the large-image setting is stored per host table as well as per
    ''' database.
    ''' </summary>
    Private Sub chkLarge_CheckedChanged(sender As Object, e As EventArgs) Handles chkLarge.CheckedChanged
        ' This key uses hostTableName, the same key the constructor reads.
        ImpactPreferences.SetValue(HostFramework.CurrentDatabase & "." & Me.hostTableName.ToString & ".ImageSizeTab.Large", chkLarge.Checked.ToString.ToUpper)
    End Sub

End Class
