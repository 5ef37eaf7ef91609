' Lists the resource set files (*.res) kept in the shared preference folder, and lets the user
' create, modify, delete and duplicate them. New and Modify open frmResourceSetBuilder as a modal
' dialog. Before showing it, they fill its available and selected lists with the host framework's
' activity resources. Every action that can change the folder ends by calling LoadList, which
' rebuilds the list and restores the selection. The Modify, Delete and Duplicate buttons are
' enabled only while an entry is selected, and the class is compiled only when the isCalendar
' constant is "true".
Imports System.IO
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.Framework.ActivityResources
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.Reports
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Collections
#If isCalendar = "true" Then
Public Class frmResourceSets
    Inherits GALLANEX.Common.Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' Passed to the builder dialog, and used as the owner window of the duplicate-name prompt.
    ''' </summary>
    Friend HostApplication As act.UI.ActApplication
    ''' <summary>
    ''' Source of the activity resources that both builder lists are filled from.
    ''' </summary>
    Friend HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Its PreferenceFolderShared is the folder every .res file is read from, copied to or deleted
    ''' from.
    ''' </summary>
    Friend PreferencesCVP As Preferences_Calendar


    Public Sub New(ByVal HostApplication As act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesCVP As Preferences_Calendar)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesCVP = PreferencesCVP
        ' Must run after the fields are set, because LoadList reads PreferencesCVP.
        LoadList()
    End Sub


    Private Sub frmLayouts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the folder and keeps the selection near its old position, so that
    ''' after a delete the neighbouring entry stays selected.
    ''' </summary>
    Private Sub LoadList()
        Try
            Dim LayoutFileList As FileInfo
            Dim PreferenceFolder As String = String.Empty
            PreferenceFolder = PreferencesCVP.PreferenceFolderShared
            Dim dir As DirectoryInfo = New DirectoryInfo(PreferenceFolder)
            Dim fi As FileInfo() = dir.GetFiles("*.res")
            Dim selIndex As Integer
            ' Saved as a 1-based position, so 0 means nothing was selected before the list was
            ' cleared.
            selIndex = ListBox1.SelectedIndex + 1
            ListBox1.Items.Clear()
            For Each LayoutFileList In fi
                ' The value is the file name with its extension, which the other handlers join to
                ' the folder path; the shown name has the extension removed.
                ListBox1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(LayoutFileList.Name, LayoutFileList.Name.Replace(".res", "")))
            Next
            ListBox1.DisplayMember = "Name"
            ListBox1.ValueMember = "Value"

            ' The buttons are disabled first; setting SelectedIndex below raises
            ' SelectedIndexChanged, which enables them again when an entry ends up selected.
            UiBtnModify.Enabled = False
            uiBtnDelete.Enabled = False
            uiBtnDuplicate.Enabled = False
            ' If the 3rd of 3 entries was selected (selIndex 3) and one file is now gone, 3 > 2,
            ' so the last entry (index 1) is selected. If nothing was selected (selIndex 0), index
            ' -1 leaves the list unselected.
            If selIndex > ListBox1.Items.Count Then
                ListBox1.SelectedIndex = ListBox1.Items.Count - 1
            Else
                ListBox1.SelectedIndex = selIndex - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadList")
        End Try
    End Sub

    Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click

        AddNew()
    End Sub

    Private Sub AddNew()
        Try
            Dim form As frmResourceSetBuilder
            Dim res As ActivityResource
            ' True marks the builder as creating a new set; Modify passes False.
            form = New frmResourceSetBuilder(HostApplication, HostFramework, PreferencesCVP.PreferenceFolderShared, True)
            form.txtSetName.Text = "Untitled Set"
            ' A new set starts with every resource available and none selected.
            For Each res In HostFramework.ActivityResources.GetResources
                form.lbAvail.Items.Add(New ObjectNamed(res, res.Name))
            Next
            form.lbAvail.DisplayMember = "DisplayName"
            form.lbAvail.ValueMember = "Value"
            form.lbSelected.DisplayMember = "DisplayName"
            form.lbSelected.ValueMember = "Value"
            form.ShowDialog()
            form.Dispose()

            LoadList()
        Catch ex As Exception
            LogError.Write(ex, "AddNew")
        End Try
    End Sub

    Private Sub UiBtnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnModify.Click
        Dim form As frmResourceSetBuilder
        Dim res As ActivityResource
        form = New frmResourceSetBuilder(HostApplication, HostFramework, PreferencesCVP.PreferenceFolderShared, False)
        ' The builder gets the set name without its extension. The chosen file is then loaded into
        ' a rules table, which decides how the builder's two lists are split.
        form.txtSetName.Text = ListBox1.SelectedItem.value.ToString.Replace(".res", "")
        Dim Rules As GridEX.Rules = New GridEX.Rules
        Rules = Classes.Activities.LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.PreferenceFolderShared + ListBox1.SelectedItem.value)
        'compare all layout fields to the one selected in ListLayout (lbSelected)
        Dim dv As New DataView
        ' A resource goes to the available list only when no enabled rule row has its name as the
        ' key. Disabled rows do not count as used.
        For Each res In HostFramework.ActivityResources.GetResources
            Dim alreadyUsed As Boolean = False

            dv.Table = Rules.Tables("Rules")
            dv.Sort = "SortID"
            For Each drv As DataRowView In dv
                If drv.Row("isEnabled") = True And drv.Row("key") = res.Name Then
                    alreadyUsed = True
                    Exit For
                End If
            Next
            If alreadyUsed = False Then
                form.lbAvail.Items.Add(New ObjectNamed(res, res.Name))
            End If
        Next

        ' Enabled rows are walked in SortID order, so the selected list keeps the stored order.
        ' Rows whose key matches no current resource are skipped.
        dv.Table = Rules.Tables("Rules")
        dv.Sort = "SortID"
        For Each drv As DataRowView In dv
            If drv.Row("isEnabled") = True Then
                For Each res In HostFramework.ActivityResources.GetResources
                    If drv.Row("key") = res.Name Then
                        form.lbSelected.Items.Add(New ObjectNamed(res, res.Name))

                        Exit For
                    End If
                Next
            End If

        Next
        form.lbAvail.DisplayMember = "DisplayName"
        form.lbAvail.ValueMember = "Value"
        form.lbSelected.DisplayMember = "DisplayName"
        form.lbSelected.ValueMember = "Value"
        form.ShowDialog()
        form.Dispose()

        LoadList()
    End Sub

    Private Sub uiBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDelete.Click
        'Before delete ask: Are you sure you want to delete <file name>

        Try
            ' The default button is No, so pressing Enter does not delete.
            If MessageBox.Show("Are you sure you want to delete " & ListBox1.SelectedItem.value.ToString.Replace(".res", "") & "?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim PreferenceFolder As String = String.Empty
                PreferenceFolder = PreferencesCVP.PreferenceFolderShared
                Dim FileToDelete = PreferenceFolder & ListBox1.SelectedItem.value.ToString
                ' A file that is already gone is not treated as an error, and the list is reloaded
                ' either way.
                If System.IO.File.Exists(FileToDelete) = True Then
                    System.IO.File.Delete(FileToDelete)
                End If
                LoadList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")

        End Try


    End Sub

    Private Sub uiBtnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDuplicate.Click
        Try
            Dim PreferenceFolder As String = String.Empty
            PreferenceFolder = PreferencesCVP.PreferenceFolderShared
            ' Using disposes the name prompt after it closes.
            Using Mut As New frmDataEntryTextBox
            Mut.label1.Text = "Enter new Resource Set name"
            Mut.Text = "Duplicate Resource Set"
            Mut.ShowDialog(Me.HostApplication)
            ' A DialogResult of 1 is OK; an empty name cancels the copy.
            If Mut.DialogResult = 1 And Mut.TextBox1.Text <> "" Then
                Dim LayoutText As String = PreferenceFolder & "\" & ListBox1.SelectedItem.value.ToString
                Dim DuplicateLayoutName As String = PreferenceFolder & "\" & Mut.TextBox1.Text.Trim & ".res"
                ' File.Copy throws if a set with that name already exists, and the Catch below
                ' logs it.
                IO.File.Copy(LayoutText, DuplicateLayoutName)
                LoadList()
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "uiBtnDuplicate_Click")
        End Try
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Me.Close()
    End Sub

    Private Sub UiBtnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' A double-click on empty space leaves nothing selected, and Modify reads SelectedItem
        ' without checking it.
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        UiBtnModify_Click(sender, e)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        UiBtnModify.Enabled = ListBox1.SelectedItems.Count <> 0
        uiBtnDelete.Enabled = ListBox1.SelectedItems.Count <> 0
        uiBtnDuplicate.Enabled = ListBox1.SelectedItems.Count <> 0
    End Sub
End Class
#End If
