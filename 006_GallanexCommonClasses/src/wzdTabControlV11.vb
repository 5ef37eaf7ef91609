''' <summary>
''' Edits the tab layout of a TabControlGallanex inside a wizard form, using TabControl1 as a live
''' preview. The constructors copy the source control's pages into TabControl1, or add two
''' placeholder pages when it has none. They then set the buttons, check boxes and style combo to
''' match the source. The source control is only read here, and every later edit by the user goes to
''' TabControl1. Handlers attached with AddHandler are detached while the editors are being filled,
''' so that loading values does not write them back. The alignment, dock, page-order and picklist
''' buttons change TabControl1 directly.
''' </summary>
Public Class wzdTabControlV11

    Inherits CustomControls.FormGallanex
    ''' <summary>
    ''' Set only by the four-argument constructor and left as Nothing by the others.
    ''' </summary>
    Dim HostFramework As Act.Framework.ActFramework
    Dim Entityname As String
    ''' <summary>
    ''' Returns the arNames list itself rather than a copy, so a caller that changes the list
    ''' changes this field.
    ''' </summary>
    ReadOnly Property GetPageNames() As ArrayList
        Get
            Return arNames
        End Get
    End Property

    Dim arNames As New ArrayList
    ''' <summary>
    ''' True when the hide-headers box is unchecked, which gives the same inverted sense that
    ''' chkHideheaders_CheckedChanged writes to ShowTabHeader.
    ''' </summary>
    Public ReadOnly Property GetHideheaders() As Boolean
        Get
            Return (Not chkHideheaders.Checked)
        End Get
    End Property
    ''' <summary>
    ''' When this is Nothing, the main constructor hides btnTabAddPickList, whose click handler
    ''' reads Items and Name from it.
    ''' </summary>
    Private FieldPickList As Act.Framework.PickLists.PickList

    ''' <summary>
    ''' Chains to the three-argument constructor, so the title gets " - &lt;na&gt;" appended and no
    ''' picklist button is shown.
    ''' </summary>
    Sub New(ByRef tabControl As Gallanex.Common.Classes.CustomControls.TabControlGallanex)
        Me.New(tabControl, "<na>", Nothing)
    End Sub
    Sub New(ByRef tabControl As Gallanex.Common.Classes.CustomControls.TabControlGallanex, ByVal controlName As String)
        Me.New(tabControl, controlName, Nothing)
    End Sub
    ''' <summary>
    ''' InitializeComponent must run first because every later step uses the designer controls.
    ''' PopulateDefault must run before PopulateUI so that SetTabPageProperties sees the copied
    ''' pages.
    ''' </summary>
    Sub New(ByRef tabControl As Gallanex.Common.Classes.CustomControls.TabControlGallanex, ByVal controlName As String, ByVal FieldPickList As Act.Framework.PickLists.PickList)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.FieldPickList = FieldPickList
        ' IIf returns Object, which is converted to Boolean here. The button shows only when a
        ' picklist was passed.
        Me.btnTabAddPickList.Visible = IIf(Me.FieldPickList Is Nothing, False, True)
        PopulateDefault(tabControl)
        PopulateUI(tabControl)
        ' Appends to the designer title; for example, with controlName "tabMain" the title becomes
        ' "<designer title> - tabMain".
        Me.Text = Me.Text & " - " & controlName
        ' Moves the preview to the back of the z-order, which WinForms uses when laying out docked
        ' siblings.
        TabControl1.SendToBack()
    End Sub

    ''' <summary>
    ''' Stores the framework and entity name and skips both the FieldPickList assignment and
    ''' SendToBack, so btnTabAddPickList keeps its designer visibility.
    ''' </summary>
    Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Entityname As String, ByVal tabControl As Gallanex.Common.Classes.CustomControls.TabControlGallanex, ByVal controlName As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname
        PopulateDefault(tabControl)
        PopulateUI(tabControl)
        Me.Text = Me.Text & " - " & controlName

    End Sub

    ''' <summary>
    ''' Copies only each page's Name, Text and BackColor into new pages. Child controls on the
    ''' source pages are not copied, and the source pages are never moved.
    ''' </summary>
    Private Sub PopulateDefault(ByVal tc As Gallanex.Common.Classes.CustomControls.TabControlGallanex)
        Try

            ' A source with no pages gets two white placeholders, "TabPage 1" and "TabPage 2", so
            ' the preview never starts empty.
            If tc.TabPages.Count = 0 Then
                Me.TabControl1.TabPages.Clear()

                Dim tabPageGallanex As TabPage = New TabPage

                tabPageGallanex.BackColor = System.Drawing.Color.White
                tabPageGallanex.Name = "tabPageGallanex"
                tabPageGallanex.Size = New System.Drawing.Size(567, 317)
                tabPageGallanex.Text = "TabPage 1"
                Me.TabControl1.TabPages.Add(tabPageGallanex)

                Dim tabPageGallanex2 As TabPage = New TabPage
                tabPageGallanex2.BackColor = System.Drawing.Color.White
                tabPageGallanex2.Name = "tabPageGallanex2"
                tabPageGallanex2.Size = New System.Drawing.Size(567, 317)
                tabPageGallanex2.Text = "TabPage 2"
                Me.TabControl1.TabPages.Add(tabPageGallanex2)
            Else
                ' Drops the designer's own pages so that the preview holds exactly the source's
                ' pages, in the same order.
                Me.TabControl1.TabPages.Clear()
                For Each ctrl As TabPage In tc.TabPages
                    Dim tabPageGallanex As New TabPage
                    tabPageGallanex.Name = ctrl.Name
                    tabPageGallanex.Text = ctrl.Text
                    tabPageGallanex.BackColor = ctrl.BackColor
                    Me.TabControl1.TabPages.Add(tabPageGallanex)
                Next
            End If
        Catch ex As Exception
            ' The error is shown and the constructor goes on to PopulateUI with whatever pages
            ' were added.
            MessageBox.Show(ex.Message, "PopulateDefault")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the source settings into the editors. Only Multiline is written to TabControl1
    ''' itself. TabControl1's alignment, dock, appearance and header visibility are not changed
    ''' here, because their handlers are either button clicks or detached.
    ''' </summary>
    Private Sub PopulateUI(ByVal tc As Gallanex.Common.Classes.CustomControls.TabControlGallanex)
        Try
            ' Detaches the editor handlers so that the assignments below do not fire them. If an
            ' exception is caught before Addhandlers runs, the handlers stay detached.
            Removehanlders()

            ' Only highlights the button that matches the source alignment; no button is cleared
            ' first, so this relies on their designer colours.
            Select Case tc.Alignment
                Case TabAlignment.Top
                    Me.btnTop.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
                Case TabAlignment.Left
                    Me.btnLeft.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
                Case TabAlignment.Right
                    Me.btnRight.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
                Case TabAlignment.Bottom
                    Me.btnBottom.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
            End Select

            Select Case tc.Dock
                Case DockStyle.Top
                    Me.btnDockTop.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
                Case DockStyle.Left
                    Me.btnDockLeft.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
                Case DockStyle.Fill
                    Me.btnDockFill.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
                Case DockStyle.Right
                    Me.btnDockRight.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
                Case DockStyle.Bottom
                    Me.btnDockBottom.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
                Case DockStyle.None
                    Me.btnDockNone.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
            End Select

            ' Multiline is set on both the check box and the preview, because
            ' chkMultiLine_CheckedChanged is detached at this point.
            Me.chkMultiLine.Checked = tc.Multiline
            Me.TabControl1.Multiline = tc.Multiline

            ' The box is inverted: checked means the headers are hidden.
            Me.chkHideheaders.Checked = (Not tc.ShowTabHeader)

            ' The items are added in the order Normal, Buttons, FlatButtons, so indexes 0 to 2 map
            ' to those values, which is the mapping cboStyle_SelectedIndexChanged uses.
            Me.cboStyle.Properties.Items.Clear()
            Me.cboStyle.Properties.Items.Add(TabAppearance.Normal)
            Me.cboStyle.Properties.Items.Add(TabAppearance.Buttons)
            Me.cboStyle.Properties.Items.Add(TabAppearance.FlatButtons)

            Select Case tc.Appearance

                Case TabAppearance.Normal
                    Me.cboStyle.SelectedIndex = 0
                Case TabAppearance.Buttons
                    Me.cboStyle.SelectedIndex = 1
                Case TabAppearance.FlatButtons
                    Me.cboStyle.SelectedIndex = 2
                ' Any appearance other than these three falls back to index 0, Normal.
                Case Else
                    Me.cboStyle.SelectedIndex = 0
            End Select

            ' Loads the selected page's text and colour before the handlers are reattached, so
            ' loading the colour does not write it back.
            Me.SetTabPageProperties()
            Addhandlers()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PopulateUI")
        End Try
    End Sub

    ''' <summary>
    ''' Removing a handler that is not attached has no effect, so the first call during construction
    ''' simply finds nothing to remove.
    ''' </summary>
    Private Sub Removehanlders()
        RemoveHandler Me.chkHideheaders.CheckedChanged, AddressOf chkHideheaders_CheckedChanged
        RemoveHandler Me.chkMultiLine.CheckedChanged, AddressOf chkMultiLine_CheckedChanged
        RemoveHandler Me.cboStyle.SelectedIndexChanged, AddressOf cboStyle_SelectedIndexChanged
        RemoveHandler Me.TabControl1.SelectedIndexChanged, AddressOf XtraTabControl1_SelectedPageChanged
        RemoveHandler Me.edtTabBackColor.EditValueChanged, AddressOf edtTabBackColor_EditValueChanged
    End Sub

    ''' <summary>
    ''' Each AddHandler adds another subscription, so this is only paired with a prior
    ''' Removehanlders call to avoid handlers running twice.
    ''' </summary>
    Private Sub Addhandlers()
        AddHandler Me.chkHideheaders.CheckedChanged, AddressOf chkHideheaders_CheckedChanged
        AddHandler Me.chkMultiLine.CheckedChanged, AddressOf chkMultiLine_CheckedChanged
        AddHandler Me.cboStyle.SelectedIndexChanged, AddressOf cboStyle_SelectedIndexChanged
        AddHandler Me.TabControl1.SelectedIndexChanged, AddressOf XtraTabControl1_SelectedPageChanged
        AddHandler Me.edtTabBackColor.EditValueChanged, AddressOf edtTabBackColor_EditValueChanged
    End Sub

    Private Sub chkMultiLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TabControl1.Multiline = Me.chkMultiLine.Checked
    End Sub

    ''' <summary>
    ''' Checked means hidden, so ShowTabHeader gets the inverse of the box.
    ''' </summary>
    Private Sub chkHideheaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TabControl1.ShowTabHeader = (Not Me.chkHideheaders.Checked)
    End Sub

    ''' <summary>
    ''' Maps the combo index back through the order built in PopulateUI; no selection (-1) or any
    ''' other index gives Normal.
    ''' </summary>
    Private Sub cboStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case Me.cboStyle.SelectedIndex
            Case 0
                Me.TabControl1.Appearance = TabAppearance.Normal
            Case 1
                Me.TabControl1.Appearance = TabAppearance.Buttons
            Case 2
                Me.TabControl1.Appearance = TabAppearance.FlatButtons
            Case Else
                Me.TabControl1.Appearance = TabAppearance.Normal
        End Select
    End Sub

    ''' <summary>
    ''' Each alignment button follows the same steps: it clears all four highlights, applies its
    ''' alignment, highlights itself and returns focus to the preview.
    ''' </summary>
    Private Sub btnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTop.Click
        SetButtonOff()
        Me.TabControl1.Alignment = TabAlignment.Top
        Me.btnTop.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        SetButtonOff()
        Me.TabControl1.Alignment = TabAlignment.Left
        Me.btnLeft.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        SetButtonOff()
        Me.TabControl1.Alignment = TabAlignment.Right
        Me.btnRight.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    Private Sub btnBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBottom.Click
        SetButtonOff()
        Me.TabControl1.Alignment = TabAlignment.Bottom
        Me.btnBottom.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    ''' <summary>
    ''' Resets only the alignment group; the dock buttons have their own reset in SetButtonDockOff.
    ''' </summary>
    Private Sub SetButtonOff()
        Me.btnTop.Appearance.BackColor = System.Drawing.Color.White
        Me.btnLeft.Appearance.BackColor = System.Drawing.Color.White
        Me.btnRight.Appearance.BackColor = System.Drawing.Color.White
        Me.btnBottom.Appearance.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Attached in Addhandlers to TabControl1.SelectedIndexChanged, so the editors follow each
    ''' change of page.
    ''' </summary>
    Private Sub XtraTabControl1_SelectedPageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetTabPageProperties()
    End Sub

    ''' <summary>
    ''' With a page selected, the editors show its text and colour. With none selected, both editors
    ''' are cleared to "" and White and disabled, so they cannot edit a missing page.
    ''' </summary>
    Private Sub SetTabPageProperties()
        Try
            If Not Me.TabControl1.SelectedTab Is Nothing Then
                Me.txtTabText.Text = Me.TabControl1.SelectedTab.Text
                Me.edtTabBackColor.Color = Me.TabControl1.SelectedTab.BackColor
                Me.txtTabText.Enabled = True
                Me.edtTabBackColor.Enabled = True
            Else
                Me.txtTabText.Text = ""
                Me.edtTabBackColor.Color = Color.White
                Me.txtTabText.Enabled = False
                Me.edtTabBackColor.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SetTabPageProperties")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the text on every key release, so the header updates as the user types. With no page
    ''' selected, the resulting exception is shown in a message box.
    ''' </summary>
    Private Sub txtTabText_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTabText.KeyUp
        Try
            Me.TabControl1.SelectedTab.Text = Me.txtTabText.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message, "txtTabText_KeyUp")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the chosen colour to the selected page only; with no page selected the change is
    ''' ignored.
    ''' </summary>
    Private Sub edtTabBackColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not Me.TabControl1.SelectedTab Is Nothing Then
                Me.TabControl1.SelectedTab.BackColor = Me.edtTabBackColor.Color
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "edtTabBackColor_EditValueChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Text uses count plus 1, and Name adds a random 0 to 10000 to the count. For example, with 3
    ''' pages and a random value of 42 the result is text "Tab Page 4" and name "TabPage45". Any
    ''' error is discarded without a message.
    ''' </summary>
    Private Sub btnTabAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabAdd.Click
        Try
            Dim m_Random As Random = New Random
            Dim ranstr As Integer = m_Random.Next(0, 10001)

            Dim tp As New CustomControls.TabPageGallanex
            tp.Text = "Tab Page " & (Me.TabControl1.TabPages.Count + 1).ToString
            tp.Name = "TabPage" & (Me.TabControl1.TabPages.Count + ranstr).ToString

            tp.BackColor = System.Drawing.Color.WhiteSmoke
            tp.AllowDrop = True

            Me.TabControl1.TabPages.Add(tp)
            Me.TabControl1.SelectedTab = tp
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty page is removed without asking. A page holding controls needs a Yes answer, and
    ''' after that removal the selection is left to TabControl1.
    ''' </summary>
    Private Sub btnTabRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabRemove.Click
        If Not Me.TabControl1.SelectedTab Is Nothing Then

            If Me.TabControl1.SelectedTab.Controls.Count = 0 Then
                ' Picks the previous index. Removing page 0 gives -1, which becomes 0 when pages
                ' remain and stays -1 when none are left.
                Dim i As Integer = Me.TabControl1.SelectedIndex - 1
                Me.TabControl1.TabPages.Remove(Me.TabControl1.SelectedTab)
                If i < 0 AndAlso Me.TabControl1.TabPages.Count > 0 Then i = 0
                Me.TabControl1.SelectedIndex = i
            Else
                If MessageBox.Show("Are you sure you want to remove the tab page:  " & Me.TabControl1.SelectedTab.Text & " and all the controls on it?", _
                                "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Me.TabControl1.TabPages.Remove(Me.TabControl1.SelectedTab)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets all six dock buttons before one of them is highlighted.
    ''' </summary>
    Private Sub SetButtonDockOff()
        Me.btnDockTop.Appearance.BackColor = System.Drawing.Color.White
        Me.btnDockLeft.Appearance.BackColor = System.Drawing.Color.White
        Me.btnDockFill.Appearance.BackColor = System.Drawing.Color.White
        Me.btnDockRight.Appearance.BackColor = System.Drawing.Color.White
        Me.btnDockBottom.Appearance.BackColor = System.Drawing.Color.White
        Me.btnDockNone.Appearance.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Top and Bottom set a height of 200, Left and Right a width of 400, Fill sets no size, and
    ''' None restores 588 by 421.
    ''' </summary>
    Private Sub btnDockTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockTop.Click
        SetButtonDockOff()
        Me.TabControl1.Size = New System.Drawing.Size(588, 200)
        Me.TabControl1.Dock = DockStyle.Top
        Me.btnDockTop.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    Private Sub btnDockLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockLeft.Click
        SetButtonDockOff()
        Me.TabControl1.Dock = DockStyle.Left
        Me.TabControl1.Size = New System.Drawing.Size(400, 200)
        Me.btnDockLeft.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    Private Sub btnDockFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockFill.Click
        SetButtonDockOff()
        Me.TabControl1.Dock = DockStyle.Fill
        Me.btnDockFill.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    Private Sub btnDockRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockRight.Click
        SetButtonDockOff()
        Me.TabControl1.Dock = DockStyle.Right
        Me.TabControl1.Size = New System.Drawing.Size(400, 200)
        Me.btnDockRight.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    Private Sub btnDockBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockBottom.Click
        SetButtonDockOff()
        Me.TabControl1.Dock = DockStyle.Bottom
        Me.TabControl1.Size = New System.Drawing.Size(588, 200)
        Me.btnDockBottom.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    Private Sub btnDockNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockNone.Click
        SetButtonDockOff()
        Me.TabControl1.Dock = DockStyle.None
        Me.TabControl1.Size = New System.Drawing.Size(588, 421)
        Me.btnDockNone.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Select()
    End Sub

    ''' <summary>
    ''' GetCurrentLocation returns the page's position, and one is subtracted from it. The page is
    ''' removed and then reinserted there and reselected; for example, a page at index 2 moves to
    ''' index 1. DoEvents processes pending messages after each change. Any error is discarded.
    ''' </summary>
    Private Sub btnPositionBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPositionBack.Click
        Try
            Dim iCurrentLocation As Integer = Me.GetCurrentLocation(Me.TabControl1.SelectedTab) - 1
            Dim tp As TabPage = Me.TabControl1.SelectedTab
            If iCurrentLocation.ToString >= 0 Then
                Me.TabControl1.TabPages.Remove(tp)
                Windows.Forms.Application.DoEvents()
                Me.TabControl1.TabPages.Insert(iCurrentLocation, tp)
                Me.TabControl1.SelectedTab = tp
                Windows.Forms.Application.DoEvents()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves the page one place later only if that index still exists. For example, with 4 pages,
    ''' the page at index 3 gives 4, which is not below 4, so nothing moves.
    ''' </summary>
    Private Sub btnPositionNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPositionNext.Click
        Try
            Dim iCurrentLocation As Integer = Me.GetCurrentLocation(Me.TabControl1.SelectedTab) + 1
            Dim tp As TabPage = Me.TabControl1.SelectedTab
            If iCurrentLocation < Me.TabControl1.TabPages.Count Then
                Me.TabControl1.TabPages.Remove(tp)
                Windows.Forms.Application.DoEvents()
                Me.TabControl1.TabPages.Insert(iCurrentLocation, tp)
                Me.TabControl1.SelectedTab = tp
                Windows.Forms.Application.DoEvents()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Finds the page by Name, not by reference, so with duplicate names the earliest match wins. A
    ''' page that is not found gives -1, and so does Nothing, because the caught exception also
    ''' returns -1.
    ''' </summary>
    Private Function GetCurrentLocation(ByVal tp As TabPage) As Integer
        Try
            Dim i As Integer = 0
            For Each p As TabPage In Me.TabControl1.TabPages
                If p.Name = tp.Name Then
                    Return i
                End If
                i = i + 1
            Next
        Catch ex As Exception
            Return -1
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Wired with Handles, so Removehanlders does not detach it. It also runs when PopulateUI
    ''' checks the box, and it shows the notice only when the box becomes checked.
    ''' </summary>
    Private Sub chkHideheaders_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideheaders.CheckedChanged
        If Me.chkHideheaders.Checked Then
            MessageBox.Show("The tab page headers will be hidden at run time.", "Impact")
        End If
    End Sub

    ''' <summary>
    ''' Builds a preview string in which every value is followed by ", ". After a Yes answer, it
    ''' adds one page for each picklist value that no page already has as its exact text. For
    ''' example, for values A, B and C with an existing page "A", the prompt offers 3 pages but only
    ''' B and C are added. Errors, including a missing picklist, are discarded without a message.
    ''' </summary>
    Private Sub btnTabAddPickList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabAddPickList.Click

        Try
            Dim pickListload As Integer = Me.FieldPickList.Items.Count
            Dim psValue As String
            For Each pl As Act.Framework.PickLists.PickListItem In Me.FieldPickList.Items
                psValue = psValue + pl.Value + ", "
            Next
            ' An empty picklist shows no prompt and adds nothing.
            If pickListload > 0 Then
                If MessageBox.Show("Add " & pickListload.ToString & " tab pages based on the picklist '" & Me.FieldPickList.Name & "'?" & vbCr & vbCr & psValue, "PopulateFields", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim bFound As Boolean
                    For Each pl As Act.Framework.PickLists.PickListItem In Me.FieldPickList.Items
                        bFound = False
                        For Each tp As TabPage In Me.TabControl1.TabPages
                            If tp.Text = pl.Value Then
                                bFound = True
                                Exit For
                            End If
                        Next

                        If Not bFound Then

                            ' A new Random is created for each added page, and the name is built
                            ' as in btnTabAdd_Click from the current page count plus the random
                            ' value.
                            Dim m_Random As Random = New Random
                            Dim ranstr As Integer = m_Random.Next(0, 10001)

                            Dim tp As New CustomControls.TabPageGallanex
                            tp.Text = pl.Value
                            tp.Name = "TabPage" & (Me.TabControl1.TabPages.Count + ranstr).ToString

                            tp.BackColor = System.Drawing.Color.WhiteSmoke
                            tp.AllowDrop = True

                            Me.TabControl1.TabPages.Add(tp)
                            ' Each added page becomes the selection, so the last one added ends up
                            ' selected.
                            Me.TabControl1.SelectedTab = tp
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
