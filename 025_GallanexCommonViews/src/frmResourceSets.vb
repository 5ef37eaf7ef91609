' Manages the resource set files (*.res) kept in the shared preference folder: it lists them,
' opens a builder dialog to create or edit a set, and deletes or copies the files directly. Every
' action that can change the folder ends with LoadList, which rebuilds the list from disk and
' tries to keep the selection at the same position. The three selection-dependent buttons are
' disabled during each rebuild and re-enabled by the SelectedIndexChanged handler once an item is
' selected.
Imports Act.Framework.ActivityResources
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports System.IO
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes

Public Class frmResourceSets
    Friend HostApplication As ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Friend PreferencesCVP As Preferences_Calendar

    ''' <summary>
    ''' The host objects are stored before LoadList runs, because LoadList reads the folder from
    ''' PreferencesCVP.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesCVP As Preferences_Calendar)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesCVP = PreferencesCVP

        LoadList()

    End Sub

    Private Sub frmLayouts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Rebuilds ListBox1 from the *.res files, storing each file name as the value and showing it
    ''' without its extension; any exception is logged and the list is left as it stands.
    ''' </summary>
    Private Sub LoadList()
        Dim PreferenceFolder As String
        Dim di As DirectoryInfo
        Dim SetResources() As FileInfo  ' the collection of files from the di.getfiles
        Dim SetResource As FileInfo
        Dim nItem As Integer

        Try
            PreferenceFolder = String.Empty
            PreferenceFolder = PreferencesCVP.PreferenceFolderShared

            di = New DirectoryInfo(PreferenceFolder)
            SetResources = di.GetFiles("*.res")
            ' The position is captured before Clear, which drops the selection; it is kept
            ' one-based so that "nothing selected" (-1) becomes 0.
            nItem = ListBox1.SelectedIndex + 1

            ListBox1.Items.Clear()
            For Each SetResource In SetResources
                ListBox1.Items.Add(New Utilities.Objects.ObjectNamed(SetResource.Name, Path.GetFileNameWithoutExtension(SetResource.Name)))
            Next

            ListBox1.DisplayMember = "Name"
            ListBox1.ValueMember = "Value"

            ' These stay disabled unless the selection set below changes the index and raises
            ' SelectedIndexChanged, which enables them again.
            UiBtnModify.Enabled = False
            uiBtnDelete.Enabled = False
            uiBtnDuplicate.Enabled = False

            ' Reselects the same position, clamped to the last item: with index 2 selected (nItem
            ' 3) and only two files left, index 1 is chosen. With no prior selection nItem is 0,
            ' so the index is set to -1; an empty folder also yields -1.
            If nItem > ListBox1.Items.Count Then
                ListBox1.SelectedIndex = ListBox1.Items.Count - 1
            Else
                ListBox1.SelectedIndex = nItem - 1
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadList")
        End Try

    End Sub


#Region "Properties"

#End Region

#Region "Eventdrive"

    Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        AddNew()
    End Sub

    ''' <summary>
    ''' Opens the builder for a new set, with every framework resource offered as available and none
    ''' selected, then reloads the list so a saved set appears.
    ''' </summary>
    Private Sub AddNew()
        Dim AR As ActivityResource
        Dim appointmentEditForm As frmResourceSetBuilder
        Try
            appointmentEditForm = New frmResourceSetBuilder(HostApplication, HostFramework, PreferencesCVP.PreferenceFolderShared, True)

            appointmentEditForm.txtSetName.Text = "Untitled Set"

            For Each AR In HostFramework.ActivityResources.GetResources
                ' Each entry wraps the resource object itself, with its name as the display text.
                appointmentEditForm.lbAvail.Items.Add(New ObjectNamed(AR, AR.Name))
            Next

            appointmentEditForm.lbAvail.DisplayMember = "DisplayName"
            appointmentEditForm.lbAvail.ValueMember = "Value"
            appointmentEditForm.lbSelected.DisplayMember = "DisplayName"
            appointmentEditForm.lbSelected.ValueMember = "Value"

            ' ShowDialog blocks until the builder closes, so Dispose and the reload only run
            ' afterwards.
            appointmentEditForm.ShowDialog()
            appointmentEditForm.Dispose()

            LoadList()

        Catch ex As Exception
            LogError.Write(ex, "AddNew")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the builder for the selected set, splitting the framework's resources into available
    ''' and selected according to the set's saved rules.
    ''' </summary>
    Private Sub UiBtnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnModify.Click
        Dim AR As ActivityResource
        Dim appointmentEditForm As frmResourceSetBuilder
        Dim Resources As Rules
        Dim dv As DataView
        Dim rowPresent As Boolean
        Dim dvR As DataRowView

        appointmentEditForm = New frmResourceSetBuilder(HostApplication, HostFramework, PreferencesCVP.PreferenceFolderShared, False)
        appointmentEditForm.txtSetName.Text = Path.GetFileNameWithoutExtension(ListBox1.SelectedItem.value.ToString)

        Resources = New Rules
        Resources = Classes.Activities.LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.PreferenceFolderShared + ListBox1.SelectedItem.value)

        dv = New DataView

        ' First pass: a resource goes to the available list unless an enabled rule has a key equal
        ' to its name.
        For Each AR In HostFramework.ActivityResources.GetResources
            rowPresent = False
            dv.Table = Resources.Tables("Rules")
            dv.Sort = "SortID"
            For Each dvR In dv
                If dvR.Row.Item("isEnabled") = True And dvR.Row.Item("key") = AR.Name Then
                    rowPresent = True
                    Exit For
                End If
            Next
            If rowPresent = False Then appointmentEditForm.lbAvail.Items.Add(New ObjectNamed(AR, AR.Name))
        Next

        dv.Table = Resources.Tables("Rules")
        dv.Sort = "SortID"
        ' Second pass: enabled rules are taken in SortID order, so the selected list keeps the
        ' saved order. A rule whose key matches no current resource is skipped, and disabled rules
        ' leave their resource in the available list.
        For Each dvR In dv
            If dvR.Row.Item("isEnabled") = True Then
                For Each AR In HostFramework.ActivityResources.GetResources
                    If dvR.Row.Item("key") = AR.Name Then
                        appointmentEditForm.lbSelected.Items.Add(New ObjectNamed(AR, AR.Name))
                        Exit For
                    End If
                Next
            End If
        Next

        appointmentEditForm.lbAvail.DisplayMember = "DisplayName"
        appointmentEditForm.lbAvail.ValueMember = "Value"
        appointmentEditForm.lbSelected.DisplayMember = "DisplayName"
        appointmentEditForm.lbSelected.ValueMember = "Value"

        appointmentEditForm.ShowDialog()
        appointmentEditForm.Dispose()

        LoadList()

    End Sub

    ''' <summary>
    ''' Deletes the selected set's file after confirmation; the default button is No, so pressing
    ''' Enter cancels.
    ''' </summary>
    Private Sub uiBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDelete.Click
        Try
            If MessageBox.Show("Are you sure you want to delete " + Path.GetFileNameWithoutExtension(ListBox1.SelectedItem.value.ToString) + "?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim fileNamePath As String
                Dim PreferenceFolder As String
                PreferenceFolder = String.Empty
                PreferenceFolder = PreferencesCVP.PreferenceFolderShared

                fileNamePath = PreferenceFolder + ListBox1.SelectedItem.value.ToString()
                ' A file that is already gone is not an error; the list is simply reloaded.
                If File.Exists(fileNamePath) Then
                    File.Delete(fileNamePath)
                End If

                LoadList()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected set to a new file named after the entered text, trimmed, with .res
    ''' appended.
    ''' </summary>
    Private Sub uiBtnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDuplicate.Click
        Dim PreferenceFolder As String
        Dim sFile As String
        Dim sNewFile As String

        Try
            PreferenceFolder = String.Empty
            PreferenceFolder = PreferencesCVP.PreferenceFolderShared
            Using dlgNewName As New frmDataEntryTextBox
            dlgNewName.label1.Text = "Enter new Resource Set name"
            dlgNewName.Text = "Duplicate Resource Set"
            dlgNewName.ShowDialog(HostApplication)
            If dlgNewName.DialogResult = Windows.Forms.DialogResult.OK And dlgNewName.TextBox1.Text <> "" Then

                sFile = PreferenceFolder + "\" + ListBox1.SelectedItem.value.ToString()
                sNewFile = PreferenceFolder + "\" + dlgNewName.TextBox1.Text.Trim + ".res"
                ' File.Copy does not overwrite, so an existing target name throws; the exception
                ' is logged and the list is not reloaded.
                File.Copy(sFile, sNewFile)
                LoadList()
            End If
            End Using

        Catch ex As Exception
            LogError.Write(ex, "uiBtnDuplicate_Click")
        End Try
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Close()
    End Sub

    Private Sub UiBtnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

    ''' <summary>
    ''' Double-clicking acts like Modify, but only when an item is selected.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedItem IsNot Nothing Then
            UiBtnModify_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' All three buttons act on the selected file, so they are enabled only while at least one item
    ''' is selected.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        UiBtnModify.Enabled = (Not (ListBox1.SelectedItems.Count = 0))
        uiBtnDelete.Enabled = (Not (ListBox1.SelectedItems.Count = 0))
        uiBtnDuplicate.Enabled = (Not (ListBox1.SelectedItems.Count = 0))
    End Sub
End Class
