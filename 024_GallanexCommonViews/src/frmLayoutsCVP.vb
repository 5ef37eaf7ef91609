' Lets the user manage the named grid layouts saved as .Layout files in the shared preference
' folder, and apply one to a Janus GridEX. The list box shows each file name without its
' extension. Choosing an entry loads that file straight into the grid. Adding copies a template
' layout into the grid and saves it under a new name. Removing deletes the file, except for
' BaseLayout, which is instead rebuilt from the factory layout.
Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views.UsrViewCalendar
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Views.ViewDataCalendar
Public Class frmLayoutsCVP
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Grid that receives the loaded layouts. It is passed in by the constructor and can be
    ''' replaced through the Grid property.
    ''' </summary>
    Private mGrid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' These three fields keep the grid's display settings while a template layout is loaded, so
    ''' the new layout does not take them from the template.
    ''' </summary>
    Private mGrid_ScrollBars As Integer
    Private mGrid_GridLines As Integer
    Private mGrid_GridLineStyle As Integer
    Private mGrid_BackColor As String
    Friend PreferencesCVP As Preferences_Calendar

    Private usrViewCalendar As UsrViewCalendar


    Public Sub New(ByVal usrViewCalendar As UsrViewCalendar, ByVal PreferencesCVP As Preferences_Calendar, ByVal GridEX As Janus.Windows.GridEX.GridEX)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.usrViewCalendar = usrViewCalendar
        Me.PreferencesCVP = PreferencesCVP
        mGrid = GridEX
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return mGrid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            mGrid = Value
        End Set
    End Property

    Private Sub frmLayouts_Load(ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles MyBase.Load

        LoadList()
        ' Cutting the last 7 characters drops ".Layout", so "Weekly.Layout" gives "Weekly", which
        ' matches how LoadList names its entries.
        Me.ListBox1.SelectedItem = PreferencesCVP.xmlFileNameCurrentLayoutSchedule.Substring(0, PreferencesCVP.xmlFileNameCurrentLayoutSchedule.Length - 7)
        ' The handler is attached only after the list is filled and the current layout is
        ' selected, so opening the form does not reload a layout into the grid.
        AddHandler ListBox1.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
    End Sub
    Private Sub LoadList()

        ' Populate the list box with the
        ' layout files in the shared preference folder.
        Dim dir As New System.IO.DirectoryInfo(PreferencesCVP.PreferenceFolderShared)

        Dim aryFiles As System.IO.FileInfo() = dir.GetFiles("*.Layout")

        Dim fileInfo As System.IO.FileInfo

        ' Keeps the selection at the same position across a refresh. With 5 items and the last one
        ' selected (index 4), deleting it gives index 5, which is more than 4, so the selection
        ' moves to index 3. On the first call SelectedIndex is -1, so index is 0 and nothing is
        ' selected.
        Dim index As Integer = ListBox1.SelectedIndex + 1

        ListBox1.Items.Clear()
        For Each fileInfo In aryFiles
            ListBox1.Items.Add(fileInfo.Name.Substring(0, fileInfo.Name.Length - 7))
        Next
        If index > ListBox1.Items.Count() Then
            ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        Else
            ListBox1.SelectedIndex = index - 1
        End If

    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Dim i As Integer
        Dim frmAddNewLayout As New frmLayoutCVP_add(PreferencesCVP)
        frmAddNewLayout.txtLayoutName.Text = ""
        For i = 0 To ListBox1.Items.Count - 1
            frmAddNewLayout.ComboBox1.Items.Add(ListBox1.Items.Item(i))
        Next

        frmAddNewLayout.ShowDialog()

        ' An empty name is treated like Cancel, so no file is saved.
        If frmAddNewLayout.DialogResult = Windows.Forms.DialogResult.OK And Not frmAddNewLayout.txtLayoutName.Text = "" Then

            mGrid_ScrollBars = mGrid.ScrollBars
            mGrid_GridLines = mGrid.GridLines
            mGrid_GridLineStyle = mGrid.GridLineStyle
            ' With no template chosen, or BaseLayout chosen, the base layout file is copied;
            ' otherwise the chosen layout file is.
            If frmAddNewLayout.ComboBox1.SelectedItem = Nothing Or frmAddNewLayout.ComboBox1.SelectedItem = "BaseLayout" Then 'apply base layout'
                Call GridExLoadLayouts(PreferencesCVP.PreferenceFolderShared + PreferencesCVP.xmlFileNameBaseLayout, String.Empty, mGrid, usrViewCalendar.HostFramework, Nothing, ACTTableName.Job, Nothing)
            Else
                Call GridExLoadLayouts(PreferencesCVP.PreferenceFolderShared + frmAddNewLayout.ComboBox1.SelectedItem + ".Layout", String.Empty, mGrid, usrViewCalendar.HostFramework, String.Empty, ACTTableName.Job, Nothing)
            End If
            mGrid.ScrollBars = mGrid_ScrollBars
            mGrid.GridLines = mGrid_GridLines
            mGrid.GridLineStyle = mGrid_GridLineStyle
            ' The copied layout always gets a white background, whatever the template had.
            mGrid.BackColor = Color.White

            Call GridExSaveLayouts(PreferencesCVP.PreferenceFolderShared + frmAddNewLayout.txtLayoutName.Text + ".Layout", mGrid)

            LoadList()

            ' Selecting the new name fires the selection handler, which loads the saved file back
            ' into the grid.
            ListBox1.SelectedItem = frmAddNewLayout.txtLayoutName.Text

        End If
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Dim i As Boolean
        Dim Apply As Boolean
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        ' BaseLayout can never be deleted; the user is offered a reset instead.
        If ListBox1.SelectedItem = "BaseLayout" Then
            i = (MessageBox.Show("You can not remove the " + (ListBox1.SelectedItem).trim + Chr(13) + _
              "Do you want to reset this layout?", "Reset", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes)
            If i = True Then
                Apply = File.Exists(PreferencesCVP.PreferenceFolderShared + ListBox1.SelectedItem + ".Layout")
                If Apply = True Then
                    File.Delete(PreferencesCVP.PreferenceFolderShared + ListBox1.SelectedItem + ".Layout")
                End If
                ' A reset loads the factory layout from the private preference folder into the
                ' task-list grid, then saves it over the shared base layout file.
                Call GridExLoadLayouts(PreferencesCVP.PreferenceFolder + PreferencesCVP.xmlFileNameBaseLayoutFactory, String.Empty, usrViewCalendar.GridExTaskList, usrViewCalendar.HostFramework, String.Empty)
                Call GridExSaveLayouts(PreferencesCVP.PreferenceFolderShared + PreferencesCVP.xmlFileNameBaseLayout, usrViewCalendar.GridExTaskList)

                LoadList()
            End If
        Else
            Apply = (MessageBox.Show("Are you sure you want to remove " + (ListBox1.SelectedItem).trim + "?", "Delete", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button1) = DialogResult.Yes)

            If Apply = True Then

                i = File.Exists(PreferencesCVP.PreferenceFolderShared + ListBox1.SelectedItem + ".Layout")
                If i = True Then
                    File.Delete(PreferencesCVP.PreferenceFolderShared + ListBox1.SelectedItem + ".Layout")
                End If
                LoadList()
            End If
        End If
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub



    ''' <summary>
    ''' Select only closes the form, because the chosen layout was already loaded when it was
    ''' selected in the list.
    ''' </summary>
    Private Sub uiBtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelect.Click
        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, _
                      ByVal e As System.EventArgs)

        ' The sender is read late-bound as the list box, and its selected name is turned back into
        ' a file path by adding ".Layout".
        Call GridExLoadLayouts(PreferencesCVP.PreferenceFolderShared + sender.SelectedItem + ".Layout", String.Empty, mGrid, usrViewCalendar.HostFramework, String.Empty)


    End Sub

End Class
