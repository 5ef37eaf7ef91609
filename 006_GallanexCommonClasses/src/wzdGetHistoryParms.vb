' Edits the settings of one history button through a dialog, or, when no button is given, only the
' activity, result, regarding and notes choices. The constructor stores the ACT framework and the
' button, copies the button's image and caption into the preview button, then calls
' PopulateHistoryButtons. PopulateHistoryButtons fills every list from the framework, selects the
' saved values or defaults, and only at the end hooks the type-change handler, which reloads the
' results and regarding lists. Save writes color, caption, activity, result, open and timer back
' to the button and closes the form; callers read the choices through the get properties.
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Public Class wzdGetHistoryParms
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    Private HostFramework As Act.Framework.ActFramework
    Private ButtonPrint As Gallanex.Common.Classes.CustomControls.ButtonHistoryGallanex

#Region "Properties"
    Public ReadOnly Property getButtonText() As String
        Get
            Return Me.txtButtonText.Text
        End Get
    End Property
    Public ReadOnly Property getActivityType() As String
        Get
            ' SelectedItem is an Object that is converted to String here, so this returns Nothing
            ' when no type is selected.
            Return Me.cboTypes.SelectedItem
        End Get
    End Property
    Public ReadOnly Property getResults() As String
        Get
            Return Me.cboResults1.SelectedItem
        End Get
    End Property
    Public ReadOnly Property getColor() As String
        Get
            Return Me.cboColor.Text
        End Get
    End Property
    Public ReadOnly Property getOpen() As String
        Get
            ' Returns the text "True" or "False", not a Boolean.
            Return Me.chkOpen1.Checked.ToString
        End Get
    End Property
    Public ReadOnly Property getUseTimer() As String
        Get
            Return Me.chkUseTimer.Checked.ToString
        End Get
    End Property
    Public ReadOnly Property getRegaring() As String
        Get
            Return Me.cboRegarding.Text
        End Get
    End Property
    Public ReadOnly Property getNotes() As String
        Get
            Return Me.txtNotes.Text
        End Get
    End Property
    ''' <summary>
    ''' Returns "TPL" when the user's default word processor preference is either ACT name tested
    ''' below, and "DOC" for any other value.
    ''' </summary>
    Private ReadOnly Property TemplateExtensions() As String
        Get
            Dim result As String = String.Empty

            Dim WordProcessor As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            If WordProcessor = "ACT! Word Processor" Or WordProcessor = "ACT" Then
                result = "TPL"
            Else
                result = "DOC"
            End If

            Return result
        End Get
    End Property
#End Region

    ''' <summary>
    ''' ButtonHistoryGallanex may be Nothing. In that case, no saved values are loaded and defaults
    ''' apply.
    ''' </summary>
    Public Sub New(HostFramework As Act.Framework.ActFramework, ButtonHistoryGallanex As Gallanex.Common.Classes.CustomControls.ButtonHistoryGallanex)
        InitializeComponent()
        Me.HostFramework = HostFramework
        ButtonPrint = ButtonHistoryGallanex

        If Not ButtonHistoryGallanex Is Nothing Then
            uiBtnDesign.ImageOptions.Image = ButtonHistoryGallanex.Image
            ' "_blank" stands for an empty caption. IIf evaluates both branches before choosing.
            uiBtnDesign.Text = IIf(ButtonHistoryGallanex.ButtonText = "_blank", "", ButtonHistoryGallanex.ButtonText)
        End If

        ' Must run after ButtonPrint is assigned, because every branch in it tests ButtonPrint.
        PopulateHistoryButtons()
    End Sub

    Private Sub PopulateHistoryButtons()
        Try

            cboColor.DropDownStyle = ComboBoxStyle.DropDownList
            ' Owner drawing lets ComboBox1_DrawItem paint a button image for each row; the height,
            ' width and item count are taken from the image list so every image shows without
            ' scrolling.
            cboColor.DrawMode = DrawMode.OwnerDrawVariable
            cboColor.ItemHeight = imgHistoryButtons.ImageSize.Height
            cboColor.Width = imgHistoryButtons.ImageSize.Width + 23
            cboColor.MaxDropDownItems = imgHistoryButtons.Images.Count()
            imgHistoryButtons.TransparentColor = Color.Transparent
            Me.cboColor.Items.Clear()
            ' The order of these names must match the image order in imgHistoryButtons, because
            ' DrawItem paints the image at the item's index, e.g. "Red" at index 0 gets image 0.
            Me.cboColor.Items.Add("Red")
            Me.cboColor.Items.Add("Yellow")
            Me.cboColor.Items.Add("Green")
            Me.cboColor.Items.Add("Blue")
            Me.cboColor.Items.Add("Grey")
            Me.cboColor.Items.Add("White")
            If Not ButtonPrint Is Nothing Then
                cboColor.SelectedItem = ButtonPrint.Button_Color
                txtButtonText.Text = IIf(ButtonPrint.ButtonText = "_blank", "", ButtonPrint.ButtonText)
            Else
                ' With no button there is nothing to store a caption, color, open flag or timer
                ' flag in, so those controls are hidden.
                txtButtonText.Visible = False
                Label1.Visible = False
                cboColor.Visible = False
                Label5.Visible = False
                chkOpen1.Visible = False
                chkUseTimer.Visible = False
            End If
            Me.cboTypes.Items.Clear()
            For Each at As Act.Framework.Activities.ActivityType In HostFramework.Activities.GetActivityTypes(False)
                Me.cboTypes.Items.Add(at.Name)
            Next

            If Not ButtonPrint Is Nothing Then
                ' If the saved name is not in the list, SelectedIndex stays -1 and the check below
                ' falls back to the first type. With an empty list, setting index 0 throws, and
                ' the empty Catch skips every remaining step.
                cboTypes.SelectedItem = ButtonPrint.Button_ActivityName
            Else
                cboTypes.SelectedIndex = 0
            End If

            If cboTypes.SelectedIndex = -1 Then
                cboTypes.SelectedIndex = 0
            End If

            Me.cboResults1.DataSource = Nothing
            Me.cboResults1.Items.Clear()
            ' The results list depends on the selected type, so it can only be filled after a type
            ' is chosen.
            For Each ht As Act.Framework.Histories.HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(Me.cboTypes.SelectedItem.ToString))
                Me.cboResults1.Items.Add(ht.Name)
            Next

            If Not ButtonPrint Is Nothing Then
                cboResults1.SelectedItem = ButtonPrint.Button_Results
            Else
                cboResults1.SelectedIndex = 0
            End If

            ' A saved result that is not valid for this type leaves index -1; the first result is
            ' then used.
            If cboResults1.SelectedIndex = -1 Then
                cboResults1.SelectedIndex = 0
            End If

            If Not ButtonPrint Is Nothing Then
                chkOpen1.Checked = ButtonPrint.Button_Open
                chkUseTimer.Checked = ButtonPrint.Button_UseTimer
            Else
                chkOpen1.Checked = True
                chkUseTimer.Checked = False
            End If

            ' The next three lines blank the displayed text so no regarding entry looks chosen
            ' unless a saved match is found below.
            Me.cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(HostFramework.Activities.GetActivityType(cboTypes.SelectedItem)).Items
            Me.cboRegarding.SelectedItem = -1
            Me.cboRegarding.SelectedText = ""
            Me.cboRegarding.Text = ""
            If Not ButtonPrint Is Nothing Then
                ' Matches on the picklist item's Value and stops at the first match; without a
                ' match the box stays blank.
                For Each i As Act.Framework.PickLists.PickListItem In cboRegarding.DataSource
                    If i.Value = ButtonPrint.Button_Regarding Then
                        cboRegarding.SelectedItem = i
                        Exit For
                    End If
                Next
            End If

            If Not ButtonPrint Is Nothing Then
                txtNotes.Text = ButtonPrint.Button_Notes
            End If
            ' Hooked last so the selections made above do not fire the reload, which would reset
            ' the result to the first entry and clear the regarding box.
            AddHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes1_SelectedIndexChanged

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Paints only the image, not the color name. Index is -1 when there is no item to draw.
    ''' </summary>
    Private Sub ComboBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cboColor.DrawItem
        'So long as the index of the item is not invalid, paint the image first
        If Not e.Index = -1 Then e.Graphics.DrawImage(imgHistoryButtons.Images(e.Index), e.Bounds.Left, e.Bounds.Top)
    End Sub
    ''' <summary>
    ''' Runs only when the user changes the type after loading. Unlike the loading code, errors here
    ''' are logged.
    ''' </summary>
    Private Sub cboTypes1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.cboResults1.Items.Clear()
            For Each ht As Act.Framework.Histories.HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(Me.cboTypes.SelectedItem.ToString))
                Me.cboResults1.Items.Add(ht.Name)
            Next

            ' Selects the first result only when the new type has results, avoiding an
            ' out-of-range index.
            If Me.cboResults1.Items.Count > 0 Then cboResults1.SelectedIndex = 0

            Me.cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(HostFramework.Activities.GetActivityType(cboTypes.SelectedItem)).Items
            Me.cboRegarding.SelectedItem = -1
            Me.cboRegarding.SelectedText = ""
            Me.cboRegarding.Text = ""

        Catch ex As Exception
            LogError.Write(ex, "cboTypes1_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If Not ButtonPrint Is Nothing Then
                ' ToString throws if nothing is selected; the Catch logs it and the form stays
                ' open. The caption is stored as typed, so an empty caption is saved as "".
                ButtonPrint.Button_Color = Me.cboColor.SelectedItem.ToString
                ButtonPrint.ButtonText = Me.txtButtonText.Text
                ButtonPrint.Button_ActivityName = Me.cboTypes.SelectedItem.ToString
                ButtonPrint.Button_Results = Me.cboResults1.SelectedItem.ToString
                ButtonPrint.Button_Open = Me.chkOpen1.Checked
                ButtonPrint.Button_UseTimer = Me.chkUseTimer.Checked
            Else
            End If
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "btnCreate_Click")
        End Try
    End Sub

    Private Sub uiBtnGetImage_Click(sender As Object, e As EventArgs) Handles btnImage.Click
        Try
            Dim appPath As String = System.Windows.Forms.Application.StartupPath
            Dim strPath As String = appPath & "\Plugins\Gallanex Computing\CustomViewIcons\"
            Dim imgFileDiag As New OpenFileDialog
            imgFileDiag.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            imgFileDiag.InitialDirectory = strPath
            imgFileDiag.Title = "Impact Suite"
            If imgFileDiag.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The image is copied into a new Bitmap so the file stream and the loaded image
                ' can be disposed, which releases the file.
                Using fs As New System.IO.FileStream(imgFileDiag.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Using img As Image = Image.FromStream(fs)
                        uiBtnDesign.ImageOptions.Image = New Bitmap(img)
                    End Using
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetImage_Click")
        End Try

    End Sub

    Private Sub IButton1_Click(sender As Object, e As EventArgs) Handles btnImageRemove.Click
        ' Clears only the preview image.
        uiBtnDesign.ImageOptions.Image = Nothing
    End Sub

    Private Sub txtButtonText_KeyUp(sender As Object, e As EventArgs) Handles txtButtonText.TextChanged
        ' Mirrors each caption change into the preview button; DirectCast throws if the sender is
        ' not a TextBoxRounded.
        Dim ctl As TextBoxRounded = DirectCast(sender, TextBoxRounded)
        uiBtnDesign.Text = ctl.Text
    End Sub

    Private Sub uiBtnDesign_Click(sender As Object, e As EventArgs) Handles uiBtnDesign.Click
        MessageBox.Show("Thank you!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
