' Lets the user set up four history buttons and saves the choices to a shared Preferences store,
' while also showing assembly details like an about box. The constructor stores the host objects,
' turns four color combos into owner-drawn image pickers sized from ImageList2, then calls
' PopulateUI. PopulateUI fills every list and restores saved values from keys shaped like
' History.Button.N.Setting. It then wires the activity-type lists so that choosing a new type
' rebinds the matching result list. OKButton_Click writes the same keys back and closes the form.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Histories

Public Class frmAboutBox

    Friend HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Source of the activity types and history types that fill the type and result lists. It must
    ''' be set before PopulateUI runs.
    ''' </summary>
    Friend HostFramework As ActFramework

    ''' <summary>
    ''' Preference store read in PopulateUI and written in OKButton_Click. Both use identical key
    ''' strings, so renaming a key in only one place breaks the round trip.
    ''' </summary>
    Private Preferences As Preferences

    ''' <summary>
    ''' Order matters here: PopulateUI reads HostFramework and Preferences, so both are stored
    ''' before it is called at the end.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        Me.Preferences = Preferences

        Me.ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        ' OwnerDrawVariable makes the combo raise MeasureItem and DrawItem for its items, and the
        ' handlers below answer with ImageList2 swatches instead of text.
        Me.ComboBox1.DrawMode = DrawMode.OwnerDrawVariable
        Me.ComboBox1.ItemHeight = Me.ImageList2.ImageSize.Height
        ' Width is the image width plus 23 pixels, so a 16-pixel-wide image gives a 39-pixel box.
        Me.ComboBox1.Width = Me.ImageList2.ImageSize.Width + 23
        ' Caps the visible drop-down rows at the number of images in ImageList2.
        Me.ComboBox1.MaxDropDownItems = Me.ImageList2.Images.Count

        ' ComboBox2 to ComboBox4 get the same settings as ComboBox1. A change to one picker's
        ' setup must be copied to all four, or their sizes will differ.
        Me.ComboBox2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBox2.DrawMode = DrawMode.OwnerDrawVariable
        Me.ComboBox2.ItemHeight = Me.ImageList2.ImageSize.Height
        Me.ComboBox2.Width = Me.ImageList2.ImageSize.Width + 23
        Me.ComboBox2.MaxDropDownItems = Me.ImageList2.Images.Count

        Me.ComboBox3.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBox3.DrawMode = DrawMode.OwnerDrawVariable
        Me.ComboBox3.ItemHeight = Me.ImageList2.ImageSize.Height
        Me.ComboBox3.Width = Me.ImageList2.ImageSize.Width + 23
        Me.ComboBox3.MaxDropDownItems = Me.ImageList2.Images.Count

        Me.ComboBox4.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBox4.DrawMode = DrawMode.OwnerDrawVariable
        Me.ComboBox4.ItemHeight = Me.ImageList2.ImageSize.Height
        Me.ComboBox4.Width = Me.ImageList2.ImageSize.Width + 23
        Me.ComboBox4.MaxDropDownItems = Me.ImageList2.Images.Count

        PopulateUI()

    End Sub

    ''' <summary>
    ''' Fills each of the four button rows and restores their saved values. Everything runs in one
    ''' Try, so the first failure stops all later steps, including the handler wiring at the end,
    ''' and only shows a message box.
    ''' </summary>
    Private Sub PopulateUI()

        Try
            'Populate drop down lists

            'Colors
            Me.ComboBox1.Items.Clear()
            ' Item order must match the image order in ImageList2, because DrawItem paints
            ' Images(e.Index): item 0, Red, shows image 0. The text is never drawn, but it is what
            ' gets saved and matched.
            Me.ComboBox1.Items.Add("Red")
            Me.ComboBox1.Items.Add("Yellow")
            Me.ComboBox1.Items.Add("Green")
            Me.ComboBox1.Items.Add("Blue")
            Me.ComboBox1.Items.Add("Grey")
            Me.ComboBox1.Items.Add("White")

            Me.ComboBox2.Items.Clear()
            Me.ComboBox2.Items.Add("Red")
            Me.ComboBox2.Items.Add("Yellow")
            Me.ComboBox2.Items.Add("Green")
            Me.ComboBox2.Items.Add("Blue")
            Me.ComboBox2.Items.Add("Grey")
            Me.ComboBox2.Items.Add("White")

            Me.ComboBox3.Items.Clear()
            Me.ComboBox3.Items.Add("Red")
            Me.ComboBox3.Items.Add("Yellow")
            Me.ComboBox3.Items.Add("Green")
            Me.ComboBox3.Items.Add("Blue")
            Me.ComboBox3.Items.Add("Grey")
            Me.ComboBox3.Items.Add("White")

            Me.ComboBox4.Items.Clear()
            Me.ComboBox4.Items.Add("Red")
            Me.ComboBox4.Items.Add("Yellow")
            Me.ComboBox4.Items.Add("Green")
            Me.ComboBox4.Items.Add("Blue")
            Me.ComboBox4.Items.Add("Grey")
            Me.ComboBox4.Items.Add("White")

            'Set the saved values

            'Colors
            Me.ComboBox1.SelectedItem = Me.Preferences.GetValue("History.Button.1.Color")
            ' In these color assignments, a value not in the list, such as an empty or unknown
            ' preference, leaves the picker unselected. No default is applied, unlike the type and
            ' result lists below.
            Me.ComboBox2.SelectedItem = Me.Preferences.GetValue("History.Button.2.Color")
            Me.ComboBox3.SelectedItem = Me.Preferences.GetValue("History.Button.3.Color")
            Me.ComboBox4.SelectedItem = Me.Preferences.GetValue("History.Button.4.Color")

            'Text
            Me.txtBtn1.Text = Me.Preferences.GetValue("History.Button.1.Text")
            Me.txtBtn2.Text = Me.Preferences.GetValue("History.Button.2.Text")
            Me.txtBtn3.Text = Me.Preferences.GetValue("History.Button.3.Text")
            Me.txtBtn4.Text = Me.Preferences.GetValue("History.Button.4.Text")

            'Routine to load activity types into a list 
            Dim at As ActivityType
            Dim ht As HistoryType

            'Init lists
            Me.cboTypes1.Items.Clear()
            Me.cboTypes2.Items.Clear()
            Me.cboTypes3.Items.Clear()
            Me.cboTypes4.Items.Clear()

            'Populate list
            For Each at In Me.HostFramework.Activities.GetActivityTypes(False)
                cboTypes1.Items.Add(at.Name)
                cboTypes2.Items.Add(at.Name)
                cboTypes3.Items.Add(at.Name)
                cboTypes4.Items.Add(at.Name)
            Next

            'Select chosen activity
            Me.cboTypes1.SelectedItem = Me.Preferences.GetValue("History.Button.1.ActivityName")
            ' A stored name that matches no current type leaves SelectedIndex at -1, which the
            ' checks below turn into the first type.
            Me.cboTypes2.SelectedItem = Me.Preferences.GetValue("History.Button.2.ActivityName")
            Me.cboTypes3.SelectedItem = Me.Preferences.GetValue("History.Button.3.ActivityName")
            Me.cboTypes4.SelectedItem = Me.Preferences.GetValue("History.Button.4.ActivityName")

            'Set default if none selected
            If Me.cboTypes1.SelectedIndex = -1 Then
                ' If no activity types were returned, index 0 does not exist and this assignment
                ' throws, ending PopulateUI in the Catch block.
                Me.cboTypes1.SelectedIndex = 0
            End If
            If Me.cboTypes2.SelectedIndex = -1 Then
                Me.cboTypes2.SelectedIndex = 0
            End If
            If Me.cboTypes3.SelectedIndex = -1 Then
                Me.cboTypes3.SelectedIndex = 0
            End If
            If Me.cboTypes4.SelectedIndex = -1 Then
                Me.cboTypes4.SelectedIndex = 0
            End If

            'Clear result lists
            Me.cboResults1.Items.Clear()
            ' The result lists are filled by name from the history types of whichever activity
            ' type is now selected, whether restored or defaulted. SelectedItem.ToString depends
            ' on the selection made above.
            Me.cboResults2.Items.Clear()
            Me.cboResults3.Items.Clear()
            Me.cboResults4.Items.Clear()

            'Load ComboBox with available results to chosen activity 
            For Each ht In Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes1.SelectedItem.ToString))
                Me.cboResults1.Items.Add(ht.Name)
            Next
            For Each ht In Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes2.SelectedItem.ToString))
                Me.cboResults2.Items.Add(ht.Name)
            Next
            For Each ht In Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes3.SelectedItem.ToString))
                Me.cboResults3.Items.Add(ht.Name)
            Next
            For Each ht In Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes4.SelectedItem.ToString))
                Me.cboResults4.Items.Add(ht.Name)
            Next

            'Select chosen results
            Me.cboResults1.SelectedItem = Me.Preferences.GetValue("History.Button.1.HistoryName")
            Me.cboResults2.SelectedItem = Me.Preferences.GetValue("History.Button.2.HistoryName")
            Me.cboResults3.SelectedItem = Me.Preferences.GetValue("History.Button.3.HistoryName")
            Me.cboResults4.SelectedItem = Me.Preferences.GetValue("History.Button.4.HistoryName")

            'Set default if none selected
            If Me.cboResults1.SelectedIndex = -1 Then
                ' As with types, a stored history name missing from the list falls back to the
                ' first result. An activity type with no history types makes index 0 invalid, and
                ' the assignment throws.
                Me.cboResults1.SelectedIndex = 0
            End If
            If Me.cboResults2.SelectedIndex = -1 Then
                Me.cboResults2.SelectedIndex = 0
            End If
            If Me.cboResults3.SelectedIndex = -1 Then
                Me.cboResults3.SelectedIndex = 0
            End If
            If Me.cboResults4.SelectedIndex = -1 Then
                Me.cboResults4.SelectedIndex = 0
            End If

            'Checkboxes
            If Me.Preferences.GetValue("History.Button.1.OpenOnClick") = "TRUE" Then
                ' Only the exact string TRUE checks a box, which matches what OKButton_Click
                ' writes (True.ToString.ToUpper gives TRUE). Any other value leaves the box in its
                ' initial state.
                Me.chkOpen1.Checked = True
            End If
            If Me.Preferences.GetValue("History.Button.2.OpenOnClick") = "TRUE" Then
                Me.chkOpen2.Checked = True
            End If
            If Me.Preferences.GetValue("History.Button.3.OpenOnClick") = "TRUE" Then
                Me.chkOpen3.Checked = True
            End If
            If Me.Preferences.GetValue("History.Button.4.OpenOnClick") = "TRUE" Then
                Me.chkOpen4.Checked = True
            End If

            'Add handlers for type lists

            AddHandler Me.cboTypes1.SelectedIndexChanged, AddressOf cboTypes1_SelectedIndexChanged
            ' The handlers are attached only after every list is filled and selected, so the
            ' assignments above do not fire them. Because they are added here rather than with
            ' Handles, a failure earlier in PopulateUI leaves type changes with no effect on the
            ' result lists.
            AddHandler Me.cboTypes2.SelectedIndexChanged, AddressOf cboTypes2_SelectedIndexChanged
            AddHandler Me.cboTypes3.SelectedIndexChanged, AddressOf cboTypes3_SelectedIndexChanged
            AddHandler Me.cboTypes4.SelectedIndexChanged, AddressOf cboTypes4_SelectedIndexChanged

        Catch ex As Exception
            ' Errors are reported but not rethrown, so the form still opens with whatever was
            ' filled before the failure.
            MessageBox.Show(ex.Message, "History Buttons", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the window title and labels from AssemblyInfo, using AsmName when Title is empty. For
    ''' example, an empty Title with AsmName X gives the caption About X. Any failure is rethrown to
    ''' the code raising Load.
    ''' </summary>
    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Set the title of the form.
            Dim applicationTitle As String
            If AssemblyInfo.Title <> "" Then
                applicationTitle = AssemblyInfo.Title
            Else
                applicationTitle = AssemblyInfo.AsmName
            End If
            Me.Text = String.Format("About {0}", applicationTitle)
            ' Initialize all of the text displayed on the About Box.
            Me.lblTitle.Text = AssemblyInfo.Product
            Me.lblVersion.Text = System.String.Format("Version {0}", AssemblyInfo.Version.ToString)
            Me.lblCopyright.Text = System.String.Format("Copyright {0}", AssemblyInfo.Copyright.ToString)
            Me.lblCompany.Text = System.String.Format("Created by: {0}", AssemblyInfo.Company.ToString)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Writes every setting back under the same keys PopulateUI reads. The form closes whether or
    ''' not saving succeeded, and a failure partway leaves the keys written before it in place.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Try
            'Colors
            Me.Preferences.SetValue("History.Button.1.Color", CStr(Me.ComboBox1.SelectedItem))
            Me.Preferences.SetValue("History.Button.2.Color", CStr(Me.ComboBox2.SelectedItem))
            Me.Preferences.SetValue("History.Button.3.Color", CStr(Me.ComboBox3.SelectedItem))
            Me.Preferences.SetValue("History.Button.4.Color", CStr(Me.ComboBox4.SelectedItem))

            'Text
            Me.Preferences.SetValue("History.Button.1.Text", Me.txtBtn1.Text)
            Me.Preferences.SetValue("History.Button.2.Text", Me.txtBtn2.Text)
            Me.Preferences.SetValue("History.Button.3.Text", Me.txtBtn3.Text)
            Me.Preferences.SetValue("History.Button.4.Text", Me.txtBtn4.Text)

            'Activity Types 
            Me.Preferences.SetValue("History.Button.1.ActivityName", Me.cboTypes1.SelectedItem.ToString)
            ' SelectedItem.ToString throws if a type list has no selection. That sends control to
            ' the Catch block before the result and checkbox keys are saved.
            Me.Preferences.SetValue("History.Button.2.ActivityName", Me.cboTypes2.SelectedItem.ToString)
            Me.Preferences.SetValue("History.Button.3.ActivityName", Me.cboTypes3.SelectedItem.ToString)
            Me.Preferences.SetValue("History.Button.4.ActivityName", Me.cboTypes4.SelectedItem.ToString)

            'Results
            Me.Preferences.SetValue("History.Button.1.HistoryName", Convert.ToString(Me.cboResults1.SelectedItem))
            ' Convert.ToString returns an empty string for Nothing, so a result list with no
            ' selection saves an empty name instead of throwing.
            Me.Preferences.SetValue("History.Button.2.HistoryName", Convert.ToString(Me.cboResults2.SelectedItem))
            Me.Preferences.SetValue("History.Button.3.HistoryName", Convert.ToString(Me.cboResults3.SelectedItem))
            Me.Preferences.SetValue("History.Button.4.HistoryName", Convert.ToString(Me.cboResults4.SelectedItem))

            'Checkboxes
            Me.Preferences.SetValue("History.Button.1.OpenOnClick", Me.chkOpen1.Checked.ToString.ToUpper)
            ' Saves TRUE or FALSE, the upper-cased Boolean text that PopulateUI compares against.
            Me.Preferences.SetValue("History.Button.2.OpenOnClick", Me.chkOpen2.Checked.ToString.ToUpper)
            Me.Preferences.SetValue("History.Button.3.OpenOnClick", Me.chkOpen3.Checked.ToString.ToUpper)
            Me.Preferences.SetValue("History.Button.4.OpenOnClick", Me.chkOpen4.Checked.ToString.ToUpper)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "History Buttons", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Me.Close()

    End Sub

    ''' <summary>
    ''' Rebinds the first result list to the history types of the newly selected activity type.
    ''' Setting DataSource replaces the names added in PopulateUI with the items of the returned
    ''' collection, and the saved result choice is not reapplied.
    ''' </summary>
    Private Sub cboTypes1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.cboResults1.DataSource = Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes1.SelectedItem.ToString))
    End Sub
    ''' <summary>
    ''' Same as cboTypes1_SelectedIndexChanged, for button 2. The handlers for rows 3 and 4 follow
    ''' the same pattern.
    ''' </summary>
    Private Sub cboTypes2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.cboResults2.DataSource = Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes2.SelectedItem.ToString))
    End Sub
    Private Sub cboTypes3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.cboResults3.DataSource = Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes3.SelectedItem.ToString))
    End Sub
    Private Sub cboTypes4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.cboResults4.DataSource = Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes4.SelectedItem.ToString))
    End Sub

    ''' <summary>
    ''' Paints only the ImageList2 swatch at the item's top-left corner, so the color shows as an
    ''' image and never as its name. e.Index is -1 when there is no item to draw, and indexing
    ''' Images with -1 would throw.
    ''' </summary>
    Private Sub ComboBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox1.DrawItem

        If e.Index = -1 Then Return
        e.Graphics.DrawImage(Me.ImageList2.Images(e.Index), e.Bounds.Left, e.Bounds.Top)

    End Sub
    ''' <summary>
    ''' Identical to ComboBox1_DrawItem. The four draw handlers must stay in step with each other
    ''' and with the item order in PopulateUI.
    ''' </summary>
    Private Sub ComboBox2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox2.DrawItem

        If e.Index = -1 Then Return
        e.Graphics.DrawImage(Me.ImageList2.Images(e.Index), e.Bounds.Left, e.Bounds.Top)

    End Sub
    Private Sub ComboBox3_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox3.DrawItem

        If e.Index = -1 Then Return
        e.Graphics.DrawImage(Me.ImageList2.Images(e.Index), e.Bounds.Left, e.Bounds.Top)

    End Sub
    Private Sub ComboBox4_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox4.DrawItem

        If e.Index = -1 Then Return
        e.Graphics.DrawImage(Me.ImageList2.Images(e.Index), e.Bounds.Left, e.Bounds.Top)

    End Sub

    ''' <summary>
    ''' Raised for items because of OwnerDrawVariable. Every item gets the full image size, matching
    ''' the ItemHeight set in the constructor, so no row clips its swatch.
    ''' </summary>
    Private Sub ComboBox1_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles ComboBox1.MeasureItem

        e.ItemHeight = Me.ImageList2.ImageSize.Height
        e.ItemWidth = Me.ImageList2.ImageSize.Width

    End Sub
    ''' <summary>
    ''' Same sizing as ComboBox1_MeasureItem, kept equal so all four pickers look alike.
    ''' </summary>
    Private Sub ComboBox2_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles ComboBox2.MeasureItem

        e.ItemHeight = Me.ImageList2.ImageSize.Height
        e.ItemWidth = Me.ImageList2.ImageSize.Width

    End Sub
    Private Sub ComboBox3_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles ComboBox3.MeasureItem

        e.ItemHeight = Me.ImageList2.ImageSize.Height
        e.ItemWidth = Me.ImageList2.ImageSize.Width

    End Sub
    Private Sub ComboBox4_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles ComboBox4.MeasureItem

        e.ItemHeight = Me.ImageList2.ImageSize.Height
        e.ItemWidth = Me.ImageList2.ImageSize.Width

    End Sub

End Class
