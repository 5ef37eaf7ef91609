' Shows a dialog for editing the layout of a themed tab control: header position, docking,
' multi-line and auto-fill headers, border style, and the text, color, image and order of each
' page. Each constructor copies the settings and pages of the given control into the dialog's own
' TabControl1, then fills the editors from it. All edits go to TabControl1, never to the source
' control. PopulateUI detaches the editor event handlers while it sets the editors and attaches
' them again at the end, so that loading values does not write them back into TabControl1.
' SetTabPageProperties keeps the page editors in step with the selected page.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab

Public Class wzdTabControl
    ''' <summary>
    ''' GetPageNames returns this same ArrayList instance rather than a copy, so a caller that
    ''' changes the returned list changes the form's list too.
    ''' </summary>
    Dim arNames As New ArrayList
    ''' <summary>
    ''' Set only by the four-argument constructor; the two-argument constructor leaves this and
    ''' Entityname as Nothing.
    ''' </summary>
    Dim HostFramework As Act.Framework.ActFramework
    Dim Entityname As String

    Public ReadOnly Property GetPageNames() As ArrayList
        Get
            Return arNames
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first because it creates TabControl1 and the editors that the
    ''' two Populate calls use. PopulateDefault must come before PopulateUI, because
    ''' SetTabPageProperties, called at the end of PopulateUI, reads the selected page that
    ''' PopulateDefault creates.
    ''' </summary>
    Public Sub New(ByRef tabControl As CustomControls.TabControlGallanexThemed, ByVal controlName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        PopulateDefault(tabControl)
        PopulateUI(tabControl)
        ' Appends the caller's name to the designer title, for example "<title> - tabMain".
        Me.Text = Me.Text & " - " & controlName
    End Sub

    ''' <summary>
    ''' Does the same as the other constructor, but also stores the framework and entity name for
    ''' later use by the form.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Entityname As String, ByVal tabControl As CustomControls.TabControlGallanexThemed, ByVal controlName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.Entityname = Entityname

        PopulateDefault(tabControl)
        PopulateUI(tabControl)
        Me.Text = Me.Text & " - " & controlName
    End Sub

    ''' <summary>
    ''' Rebuilds TabControl1's pages from tc. A control with no pages gets two sample pages.
    ''' Otherwise its header settings and one copy of each page are used. Any error is shown in a
    ''' message box, and the pages built up to that point stay in TabControl1.
    ''' </summary>
    Private Sub PopulateDefault(ByVal tc As CustomControls.TabControlGallanexThemed)
        Try
            If tc.TabPages.Count = 0 Then
                TabControl1.TabPages.Clear()

                Dim rXtraTabPage1 As New CustomControls.TabPageGallanexThemed
                rXtraTabPage1.Appearance.PageClient.BackColor = Color.White
                ' Any border style whose numeric value is not zero gives the sample page a colored
                ' background and an embedded image. Value zero keeps a white page with no image.
                If CInt(tc.ImpactBorderStyle) <> 0 Then
                    rXtraTabPage1.Appearance.PageClient.BackColor = Color.SandyBrown
                    rXtraTabPage1.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("TabDefault_about.png")
                End If
                rXtraTabPage1.Name = "XtraTabPage1"
                ' Both sample pages use the same fixed size, 567 by 317.
                rXtraTabPage1.Size = New System.Drawing.Size(567, 317)
                rXtraTabPage1.Text = "TabPage 1"

                TabControl1.TabPages.Add(rXtraTabPage1)

                Dim rXtraTabPage2 As New CustomControls.TabPageGallanexThemed
                rXtraTabPage2.Appearance.PageClient.BackColor = Color.White
                If CInt(tc.ImpactBorderStyle) <> 0 Then
                    rXtraTabPage2.Appearance.PageClient.BackColor = Color.PaleTurquoise
                    rXtraTabPage2.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("TabDefault_driving.png")
                End If
                rXtraTabPage2.Name = "XtraTabPage2"
                rXtraTabPage2.Size = New System.Drawing.Size(567, 317)
                rXtraTabPage2.Text = "TabPage 2"

                TabControl1.TabPages.Add(rXtraTabPage2)
            Else
                TabControl1.TabPages.Clear()

                ' These header settings are copied only when tc has pages. In the empty case,
                ' PopulateUI still copies MultiLine and HeaderAutoFill, but not the border style,
                ' header location or dock.
                TabControl1.ImpactBorderStyle = tc.ImpactBorderStyle
                TabControl1.HeaderLocation = tc.HeaderLocation
                TabControl1.HeaderAutoFill = tc.HeaderAutoFill
                TabControl1.ShowTabHeader = tc.ShowTabHeader
                TabControl1.MultiLine = tc.MultiLine
                TabControl1.Dock = tc.Dock

                Dim bFirst As Boolean = True
                ' The source pages must be TabPageGallanexThemed, or the cast throws and the
                ' message box below is shown.
                For Each rXtraTabPage As CustomControls.TabPageGallanexThemed In tc.TabPages
                    ' New pages are built instead of moving tc's pages, so the source control
                    ' keeps its own. Only name, text, back color and image are copied. Controls
                    ' placed on the source pages are not copied.
                    Dim rTabPage = New CustomControls.TabPageGallanexThemed
                    rTabPage.Name = rXtraTabPage.Name
                    rTabPage.Text = rXtraTabPage.Text
                    rTabPage.BackColor = rXtraTabPage.BackColor
                    rTabPage.ImageOptions.Image = rXtraTabPage.ImageOptions.Image
                    ' The one source image is assigned to both ImageOptions.Image and TabImage of
                    ' the copy.
                    rTabPage.TabImage = rXtraTabPage.ImageOptions.Image
                    TabControl1.TabPages.Add(rTabPage)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PopulateDefault")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the editors to match tc. The handlers are removed first so that setting chkMultiLine,
    ''' chkAutoFill, cboStyle and the color editor here does not run their change handlers.
    ''' Addhandlers at the end turns live editing back on.
    ''' </summary>
    Private Sub PopulateUI(ByVal tc As CustomControls.TabControlGallanexThemed)
        Try
            ' Removing a handler that was never added does nothing, so this also works on the
            ' first call. Because handlers are always removed before they are added, repeated
            ' calls never attach a handler twice.
            Removehanlders()

            ' Only the button that matches the current header location is highlighted. The other
            ' buttons are left as they are.
            Select Case tc.HeaderLocation
                Case TabHeaderLocation.Top
                    btnTop.Appearance.BackColor = SystemColors.ControlLight
                Case TabHeaderLocation.Left
                    btnLeft.Appearance.BackColor = SystemColors.ControlLight
                Case TabHeaderLocation.Right
                    btnRight.Appearance.BackColor = SystemColors.ControlLight
                Case TabHeaderLocation.Bottom
                    btnBottom.Appearance.BackColor = SystemColors.ControlLight
            End Select

            Select Case tc.Dock
                Case DockStyle.Top
                    btnDockTop.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.Left
                    btnDockLeft.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.Fill
                    btnDockFill.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.Right
                    btnDockRight.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.Bottom
                    btnDockBottom.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.None
                    btnDockNone.Appearance.BackColor = SystemColors.ControlLight
            End Select

            ' The header orientation is always set to horizontal, whatever tc uses.
            TabControl1.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal

            ' The checkbox is set from a conversion of tc.MultiLine. chkMultiLine_CheckedChanged
            ' later writes the negation of the checkbox back to TabControl1.
            chkMultiLine.Checked = CType(tc.MultiLine, Boolean)
            ' This is the only place MultiLine reaches TabControl1 when tc has no pages.
            TabControl1.MultiLine = tc.MultiLine

            chkAutoFill.Checked = CType(tc.HeaderAutoFill, Boolean)
            TabControl1.HeaderAutoFill = tc.HeaderAutoFill

            cboStyle.Properties.Items.Clear()
            ' Items are added in the same order as the SelectedIndex values in the Select Case
            ' below, so index 0 is Classic and index 4 is Indicator.
            cboStyle.Properties.Items.Add(CustomControls.ImpactBorderStyle.Classic)
            cboStyle.Properties.Items.Add(CustomControls.ImpactBorderStyle.Colorfull)
            cboStyle.Properties.Items.Add(CustomControls.ImpactBorderStyle.Rounded)
            cboStyle.Properties.Items.Add(CustomControls.ImpactBorderStyle.Underline)
            cboStyle.Properties.Items.Add(CustomControls.ImpactBorderStyle.Indicator)

            Select Case tc.ImpactBorderStyle
                Case CustomControls.ImpactBorderStyle.Classic
                    cboStyle.SelectedIndex = 0
                Case CustomControls.ImpactBorderStyle.Colorfull
                    cboStyle.SelectedIndex = 1
                Case CustomControls.ImpactBorderStyle.Rounded
                    cboStyle.SelectedIndex = 2
                Case CustomControls.ImpactBorderStyle.Underline
                    cboStyle.SelectedIndex = 3
                Case CustomControls.ImpactBorderStyle.Indicator
                    cboStyle.SelectedIndex = 4
                ' An unknown style falls back to index 0. Because the handlers are still detached,
                ' this changes only the combo box, not TabControl1.
                Case Else
                    cboStyle.SelectedIndex = 0
            End Select

            ' Runs while the color editor's handler is detached, so filling it from the selected
            ' page does not write the color back.
            SetTabPageProperties()

            Addhandlers()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PopulateUI")
        End Try
    End Sub

    Private Sub Removehanlders()
        RemoveHandler chkMultiLine.CheckedChanged, AddressOf chkMultiLine_CheckedChanged
        RemoveHandler cboStyle.SelectedIndexChanged, AddressOf cboStyle_SelectedIndexChanged
        RemoveHandler chkAutoFill.CheckedChanged, AddressOf chkAutoFill_CheckedChanged
        RemoveHandler TabControl1.SelectedPageChanged, AddressOf XtraTabControl1_SelectedPageChanged
        RemoveHandler edtTabBackColor.EditValueChanged, AddressOf edtTabBackColor_EditValueChanged
        RemoveHandler chkTabIndicator.CheckedChanged, AddressOf chkTabIndicator_CheckedChanged
    End Sub

    Private Sub Addhandlers()
        AddHandler chkMultiLine.CheckedChanged, AddressOf chkMultiLine_CheckedChanged
        AddHandler cboStyle.SelectedIndexChanged, AddressOf cboStyle_SelectedIndexChanged
        AddHandler chkAutoFill.CheckedChanged, AddressOf chkAutoFill_CheckedChanged
        AddHandler TabControl1.SelectedPageChanged, AddressOf XtraTabControl1_SelectedPageChanged
        AddHandler edtTabBackColor.EditValueChanged, AddressOf edtTabBackColor_EditValueChanged
        AddHandler chkTabIndicator.CheckedChanged, AddressOf chkTabIndicator_CheckedChanged
    End Sub

    Private Sub chkMultiLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The control receives the inverse of the checkbox state.
        TabControl1.MultiLine = (Not chkMultiLine.Checked)
    End Sub

    Private Sub cboStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' SelectedItem holds an ImpactBorderStyle value. CInt gives its underlying number, which
        ' is assigned as the new style.
        TabControl1.ImpactBorderStyle = CInt(cboStyle.SelectedItem)
    End Sub

    Private Sub chkAutoFill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Like the MultiLine handler, this writes the inverse of the checkbox state.
        TabControl1.HeaderAutoFill = (Not chkAutoFill.Checked)
    End Sub

    Private Sub btnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTop.Click
        ' All four header buttons are reset to white first, so only the chosen button stays
        ' highlighted. The same pattern is used for Left, Right and Bottom.
        SetButtonOff()
        TabControl1.HeaderLocation = TabHeaderLocation.Top
        btnTop.Appearance.BackColor = SystemColors.ControlLight
        ' Gives the tab control focus so the new header position is drawn around a selected
        ' control.
        TabControl1.Select()
    End Sub

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        SetButtonOff()
        TabControl1.HeaderLocation = TabHeaderLocation.Left
        btnLeft.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        SetButtonOff()
        TabControl1.HeaderLocation = TabHeaderLocation.Right
        btnRight.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub btnBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBottom.Click
        SetButtonOff()
        TabControl1.HeaderLocation = TabHeaderLocation.Bottom
        btnBottom.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub SetButtonOff()
        btnTop.Appearance.BackColor = Color.White
        btnLeft.Appearance.BackColor = Color.White
        btnRight.Appearance.BackColor = Color.White
        btnBottom.Appearance.BackColor = Color.White
    End Sub

    Private Sub XtraTabControl1_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs)
        ' Refreshes the page editors whenever the user selects another page, including when an
        ' add, remove or move changes the selection.
        SetTabPageProperties()
    End Sub

    Private Sub SetTabPageProperties()
        Try
            ' With no page selected, the editors are cleared and disabled. The text, color and
            ' image handlers rely on this to avoid running with no page.
            If TabControl1.SelectedTabPage IsNot Nothing Then
                txtTabText.Text = TabControl1.SelectedTabPage.Text
                edtTabBackColor.Color = TabControl1.SelectedTabPage.BackColor
                btnImageChange.Image = TabControl1.SelectedTabPage.ImageOptions.Image

                txtTabText.Enabled = True
                edtTabBackColor.Enabled = True
                btnImageChange.Enabled = True
            Else
                txtTabText.Text = ""
                edtTabBackColor.Color = Color.White
                btnImageChange.Image = Nothing

                txtTabText.Enabled = False
                edtTabBackColor.Enabled = False
                btnImageChange.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SetTabPageProperties")
        End Try
    End Sub

    Private Sub txtTabText_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTabText.KeyUp
        Try
            ' Each key release copies the whole text box to the selected page's title, so the tab
            ' header updates while the user types.
            TabControl1.SelectedTabPage.Text = txtTabText.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message, "txtTabText_KeyUp")
        End Try
    End Sub

    Private Sub edtTabBackColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Edits go to whichever page is selected at the moment. A change to the selection
            ' first refreshes this editor through SetTabPageProperties.
            If TabControl1.SelectedTabPage IsNot Nothing Then
                TabControl1.SelectedTabPage.BackColor = edtTabBackColor.Color
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "edtTabBackColor_EditValueChanged")
        End Try
    End Sub

    Private Sub btnTabAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabAdd.Click
        Try
            Dim r As New Random()
            Dim i = r.Next(0, 10001)

            Dim rTabPage As New CustomControls.TabPageGallanexThemed
            ' The visible text counts from one. With 3 pages, the new page gets the text "Tab Page
            ' 4".
            rTabPage.Text = "Tab Page " & (TabControl1.TabPages.Count + 1).ToString
            ' The name adds a random number from 0 to 10000 to the page count. With 3 pages and i
            ' = 42, the name is "TabPage45". This keeps most names distinct, but two pages can
            ' still get the same name, and GetCurrentLocation matches pages by name.
            rTabPage.Name = "TabPage" & (TabControl1.TabPages.Count + i).ToString
            rTabPage.BackColor = Color.WhiteSmoke
            rTabPage.AllowDrop = True

            TabControl1.TabPages.Add(rTabPage)
            ' Selecting the new page raises SelectedPageChanged, which loads the page into the
            ' editors.
            TabControl1.SelectedTabPage = rTabPage
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnTabRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabRemove.Click
        If TabControl1.SelectedTabPage IsNot Nothing Then
            ' A page with no controls is removed without asking. A page that holds controls needs
            ' confirmation first.
            If TabControl1.SelectedTabPage.Controls.Count = 0 Then
                ' Selection moves to the page before the removed one. When the first page is
                ' removed, the new first page is selected.
                Dim j As Integer = TabControl1.SelectedTabPageIndex - 1
                TabControl1.TabPages.Remove(TabControl1.SelectedTabPage)
                ' For example, if the first of three pages is removed, j is -1, two pages remain,
                ' and j becomes 0. If the last remaining page is removed, j stays -1.
                If j < 0 AndAlso TabControl1.TabPages.Count > 0 Then j = 0
                TabControl1.SelectedTabPageIndex = j
            Else
                If MessageBox.Show("Are you sure you want to remove the tab page:  " & TabControl1.SelectedTabPage.Text & " and all the controls on it?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    TabControl1.TabPages.Remove(TabControl1.SelectedTabPage)
                End If
            End If
        End If
    End Sub

    Private Sub btnImageChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageChange.Click
        Try
            ' The dialog opens in the CustomViewIcons folder under the application's startup
            ' folder. The user can still browse anywhere.
            Dim StartupPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"

            Using dlgFont As New OpenFileDialog
                dlgFont.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
                dlgFont.InitialDirectory = StartupPath
                dlgFont.Title = "Impact"

                Select Case dlgFont.ShowDialog
                    Case Windows.Forms.DialogResult.OK
                        ' The file is loaded once and copied into a Bitmap, so the file is
                        ' released at once. The preview and the page share that copy. Cancel
                        ' leaves both unchanged.
                        Using loaded As Image = Image.FromFile(dlgFont.FileName)
                            Dim pageImage As Image = New Bitmap(loaded)
                            btnImageChange.Image = pageImage
                            ' This assumes a page is selected. The button is enabled only when
                            ' SetTabPageProperties finds a selected page.
                            TabControl1.SelectedTabPage.ImageOptions.Image = pageImage
                        End Using
                    Case Else

                End Select
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnImageChange_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Resets all six dock buttons to white, so the button clicked afterwards is the only one
    ''' highlighted.
    ''' </summary>
    Private Sub SetButtonDockOff()
        btnDockTop.Appearance.BackColor = Color.White
        btnDockLeft.Appearance.BackColor = Color.White
        btnDockFill.Appearance.BackColor = Color.White
        btnDockRight.Appearance.BackColor = Color.White
        btnDockBottom.Appearance.BackColor = Color.White
        btnDockNone.Appearance.BackColor = Color.White
    End Sub

    Private Sub btnDockTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockTop.Click
        SetButtonDockOff()

        ' When docked to the top or bottom, the control fills the width, so only the 200 height
        ' takes effect. When docked left or right, only the 400 width of the size set below
        ' matters.
        TabControl1.Size = New Size(588, 200)
        TabControl1.Dock = DockStyle.Top
        btnDockTop.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub btnDockLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockLeft.Click
        SetButtonDockOff()

        TabControl1.Dock = DockStyle.Left

        TabControl1.Size = New Size(400, 200)

        btnDockLeft.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub btnDockFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockFill.Click
        SetButtonDockOff()
        ' Fill ignores the size, so none is set here.
        TabControl1.Dock = DockStyle.Fill
        btnDockFill.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub btnDockRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockRight.Click
        SetButtonDockOff()

        TabControl1.Dock = DockStyle.Right

        TabControl1.Size = New Size(400, 200)

        btnDockRight.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub btnDockBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockBottom.Click
        SetButtonDockOff()

        TabControl1.Dock = DockStyle.Bottom

        TabControl1.Size = New Size(588, 200)

        btnDockBottom.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub btnDockNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockNone.Click
        SetButtonDockOff()
        TabControl1.Dock = DockStyle.None

        ' With no docking, the control keeps exactly this size, 588 by 421.
        TabControl1.Size = New Size(588, 421)

        btnDockNone.Appearance.BackColor = SystemColors.ControlLight
        TabControl1.Select()
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        ' Clears both the preview on the button and the selected page's image. The preview is
        ' cleared even when no page is selected.
        btnImageChange.Image = Nothing
        If TabControl1.SelectedTabPage IsNot Nothing Then
            TabControl1.SelectedTabPage.ImageOptions.Image = Nothing
        End If
    End Sub

    Private Sub chkTabIndicator_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both options follow the indicator checkbox together. Nothing in TabControl1 changes
        ' here.
        icbImage.Enabled = chkTabIndicator.Checked
        chkDisplayCount.Enabled = chkTabIndicator.Checked
    End Sub

    Private Sub btnPositionBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPositionBack.Click
        Try
            ' The target index is one less than the page's current position. For pages A, B, C
            ' with B selected, B is at index 1, so i is 0.
            Dim i As Integer = GetCurrentLocation(CType(TabControl1.SelectedTabPage, CustomControls.TabPageGallanexThemed)) - 1
            Dim xtraTab As CustomControls.TabPageGallanexThemed = CType(TabControl1.SelectedTabPage, CustomControls.TabPageGallanexThemed)

            ' The move happens only when i is at least 0. A page that is already first gives -1,
            ' and a page that is not found gives -2, so neither moves.
            If i.ToString >= 0 Then
                ' Removing the page and inserting it again at i moves it. In the example, removal
                ' leaves A, C, and inserting at 0 gives B, A, C. The page is selected again
                ' because removing it changes the selection.
                TabControl1.TabPages.Remove(xtraTab)
                ' DoEvents lets the control handle pending messages from the removal before the
                ' page is inserted again.
                Application.DoEvents()
                TabControl1.TabPages.Insert(i, xtraTab)
                TabControl1.SelectedTabPage = xtraTab
                Application.DoEvents()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnPositionNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPositionNext.Click
        Try
            ' The target index is one more than the page's current position. For pages A, B, C
            ' with B selected, i is 2.
            Dim i As Integer = GetCurrentLocation(CType(TabControl1.SelectedTabPage, CustomControls.TabPageGallanexThemed)) + 1
            Dim xtraTab As CustomControls.TabPageGallanexThemed = CType(TabControl1.SelectedTabPage, CustomControls.TabPageGallanexThemed)

            ' The bound is checked against the count before removal. In the example, 2 is less
            ' than 3, so B is removed, leaving A, C, and inserted at 2, giving A, C, B. The last
            ' page gives i = 3, so it does not move.
            If i < TabControl1.TabPages.Count Then
                TabControl1.TabPages.Remove(xtraTab)
                Application.DoEvents()
                TabControl1.TabPages.Insert(i, xtraTab)
                TabControl1.SelectedTabPage = xtraTab
                Application.DoEvents()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages are matched by Name, not by reference, so with two pages of the same Name the
    ''' first one wins. Returns -1 when the page is not found, when tp is Nothing, or when a
    ''' page in TabControl1 is not a TabPageGallanexThemed.
    ''' </summary>
    Private Function GetCurrentLocation(ByVal tp As CustomControls.TabPageGallanexThemed) As Integer
        ' The index is counted by hand while walking the pages in TabControl1's own order, so the
        ' result is a position that TabPages.Insert can take directly.
        Try
            Dim i = 0
            For Each xtraTabPage As CustomControls.TabPageGallanexThemed In TabControl1.TabPages
                If xtraTabPage.Name = tp.Name Then
                    Return i
                End If

                i = i + 1
            Next

        Catch ex As Exception
            Return -1
        End Try
        Return -1
    End Function
End Class
