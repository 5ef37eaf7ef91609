Imports System.IO
Public Class wzdNavigateButtons
    Private ButtonNavigationGallanex As Classes.CustomControls.ButtonNavigateGallanex
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Both fields must be set before PopulateDropDowns runs, because it reads the custom entities
    ''' from HostFramework and the current ViewName from the button. cControl is stored in the typed
    ''' field, so it must be a ButtonNavigateGallanex.
    ''' </summary>
    Public Sub New(ByRef cControl As Object, HostFramework As Act.Framework.ActFramework)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ButtonNavigationGallanex = cControl
        ' The parameter has the same name as the field, so the Me qualifier is needed to assign
        ' the field rather than the parameter itself.
        Me.HostFramework = HostFramework

        PopulateDropDowns()
        UpdateUI()
    End Sub

    ''' <summary>
    ''' Fills the view list and then preselects the button's current view. Each item shows a caption
    ''' but carries a view identifier string, and only that string is stored on the button.
    ''' </summary>
    Private Sub PopulateDropDowns()
        Dim cEntities() As Act.Framework.CustomEntities.CustomEntityDescriptor

        cboViewName.Items.Clear()
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Contact Detail", "Act.UI.IContactDetailView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Contact List", "Act.UI.IContactListView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Group Detail", "Act.UI.IGroupDetailView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Group List", "Act.UI.IGroupListView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Company Detail", "Act.UI.ICompanyDetailView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Company List", "Act.UI.ICompanyListView"))

        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Opportunity List", "Act.UI.IOpportunityView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Opportunity Detail", "Act.UI.IOpportunityDetailView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Opportunity Products", "Gallanex.UI.iCustomViewProducts"))

        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Task List", "Act.UI.ITaskView"))

        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Calendar", "Act.UI.ICalendarView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Calendar Daily", "Act.UI.ICalendarViewDaily"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Calendar Work Week", "Act.UI.ICalendarViewWorkWeek"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Calendar Weekly", "Act.UI.ICalendarViewWeekly"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Calendar Monthly", "Act.UI.ICalendarViewMonthly"))

        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Custom", "Gallanex.UI.iCustomView"))

        ' Custom record types come from the framework at run time, so this part of the list
        ' changes with the database.
        cEntities = HostFramework.CustomEntities.GetCustomSubEntities()
        For Each cEntity As Act.Framework.CustomEntities.CustomEntityDescriptor In cEntities
            ' Each entity has its own Try, so a failure is logged under its name and the remaining
            ' entities are still added.
            Try
                ' These record types are never offered. Every other one gets the value
                ' "Gallanex.UI.iCustomView." plus its name, e.g. "Gallanex.UI.iCustomView.ORDERS".
                If cEntity.Name <> "TOOLKITEXTENDED_OPPORTUN" And cEntity.Name <> "GALLANEX_RELATION" And cEntity.Name <> "TOOLKITEXTENDED_ACTIVITY" And cEntity.Name <> "TOOLKITEXTENDED_ACTV" Then
                    cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Custom " & cEntity.DisplayName, "Gallanex.UI.iCustomView." & cEntity.Name))
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "Serialize:Custom:" & cEntity.Name)
            End Try
        Next

        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("ReportList", "Act.UI.IReportListView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Dashboard", "Act.UI.IDashboardView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("HistoryList", "Act.UI.IHistoriesView"))
        cboViewName.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("NotesList", "Act.UI.INotesListView"))

        ' The button's ViewName is compared with each item's value, not its caption, and the first
        ' match wins. For example, "Act.UI.ITaskView" selects "Task List".
        For Each View As Janus.Windows.EditControls.UIComboBoxItem In cboViewName.Items
            If ButtonNavigationGallanex.ViewName = View.Value.ToString Then
                Me.cboViewName.SelectedItem = View
                Exit For
            End If
        Next

        ' If the button has no view set, or its view is not in the list, "Contact Detail" at index
        ' 0 is selected. The list always holds its fixed items, so index 0 exists.
        If Me.cboViewName.SelectedIndex = -1 Then Me.cboViewName.SelectedIndex = 0
    End Sub
    Private Sub UpdateUI()
        Try
            ' "_blank" marks a button with no caption and is shown as an empty text box.
            Me.txtButtonText.Text = IIf(ButtonNavigationGallanex.ButtonText = "_blank", "", ButtonNavigationGallanex.ButtonText)

            ' The preview button mirrors the caption and image so the user sees the result before
            ' confirming.
            Me.uiBtnDesign.Text = Me.txtButtonText.Text
            Me.uiBtnDesign.ImageOptions.Image = ButtonNavigationGallanex.Image
        Catch ex As Exception
        End Try
    End Sub

    Private Sub uiBtnGetImage_Click(sender As Object, e As EventArgs) Handles btnImage.Click
        Try
            Dim FilePath As String = Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"

            Dim ofd As OpenFileDialog = New OpenFileDialog()
            ofd.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            ofd.InitialDirectory = FilePath
            ofd.Title = "Impact Suite"

            If ofd.ShowDialog() = DialogResult.OK Then
                ' The file is read through a stream and copied into a new Bitmap. An image from
                ' Image.FromStream needs its stream to stay open, and the copy lets both the
                ' stream and the file be closed.
                Using fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Using img As Image = Image.FromStream(fs)
                        Me.uiBtnDesign.ImageOptions.Image = New Bitmap(img)
                    End Using
                    ' The button receives the same bitmap instance as the preview, and takes it
                    ' right away rather than on OK.
                    ButtonNavigationGallanex.Image = Me.uiBtnDesign.ImageOptions.Image
                End Using
            End If
        Catch ex As Exception
            ' Any failure, such as a file that is not a valid image, is logged and leaves the
            ' current image unchanged.
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnGetImage_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the image on both the preview and the button at once, without waiting for OK.
    ''' </summary>
    Private Sub IButton1_Click(sender As Object, e As EventArgs) Handles btnImageRemove.Click
        Me.uiBtnDesign.ImageOptions.Image = Nothing
        ButtonNavigationGallanex.Image = Nothing
    End Sub

    Private Sub cboViewName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboViewName.SelectedIndexChanged
        ' The view choice takes effect on the button as soon as the selection changes, not only
        ' when OK is pressed.
        Me.ButtonNavigationGallanex.ViewName = Me.cboViewName.SelectedItem.Value.ToString
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Only the caption is committed here. An empty text box is stored as an empty string, not
        ' converted back to "_blank".
        Me.ButtonNavigationGallanex.ButtonText = Me.txtButtonText.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

End Class
