' Lists the resource set files (*.res) kept in the shared preference folder and lets the user
' create, modify, delete and duplicate them. LoadList reads the folder into ListBox1, and each
' action that changes files calls it again so the list matches the disk. New and Modify open
' frmResourceSetBuilder modally. They fill its available and selected lists from the framework's
' activity resources, and Modify splits them using the Rules table loaded from the chosen file.
' The current selection decides whether Modify, Delete and Duplicate are enabled.
Imports Act.Framework.ActivityResources
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Act.UI

Public Class frmResourceSets

    Inherits windows.forms.form


#Region "Declarations"
    ''' <summary>
    ''' Set once by the constructor; PreferencesCVP.PreferenceFolderShared is the folder used by
    ''' every file operation here.
    ''' </summary>
    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework
    Friend PreferencesCVP As Classes.Preferences_Calendar
#End Region

#Region "Initilization"

    ''' <summary>
    ''' InitializeComponent and the three fields must be set before LoadList, because LoadList reads
    ''' PreferencesCVP and fills ListBox1.
    ''' </summary>
    Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal PreferencesCVP As Classes.Preferences_Calendar)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesCVP = PreferencesCVP
        LoadList()


    End Sub
#End Region

#Region "Load"

    Private Sub frmLayouts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

#End Region

#Region "List"

    Private Sub LoadList()

        Try
            Dim ResourceSetDi As IO.DirectoryInfo
            Dim ResourceSetFiles() As IO.FileInfo
            Dim ResourceSetFile As IO.FileInfo
            Dim Path As String = String.Empty
            Path = PreferencesCVP.PreferenceFolderShared
            ResourceSetDi = New IO.DirectoryInfo(Path)
            ResourceSetFiles = ResourceSetDi.GetFiles("*.res")
            ' One-based copy of the previous selection: no selection (-1) gives 0, and the first
            ' call from the constructor always starts there.
            Dim index As Integer = ListBox1.SelectedIndex + 1

            ListBox1.Items.Clear()
            For Each ResourceSetFile In ResourceSetFiles
                ' Value keeps the full file name for later file operations, while Name drops
                ' ".res" for display.
                ListBox1.Items.Add(New Utilities.Objects.ObjectNamed(ResourceSetFile.Name, ResourceSetFile.Name.Replace(".res", "")))
            Next

            ListBox1.DisplayMember = "Name"
            ListBox1.ValueMember = "Value"

            ' These start disabled; when the restored index selects an item, SelectedIndexChanged
            ' enables them again.
            UiBtnModify.Enabled = False
            uiBtnDelete.Enabled = False
            uiBtnDuplicate.Enabled = False

            ' Restores the old position, clamped to the new count: if item 4 (index 5) was
            ' selected and a delete leaves 4 items, 5 > 4 selects item 3, the last one. An index
            ' of 0 or an empty list gives -1, meaning no selection.
            If index > ListBox1.Items.Count Then
                ListBox1.SelectedIndex = ListBox1.Items.Count - 1
            Else
                ListBox1.SelectedIndex = index - 1
            End If

        Catch ex As Exception
            ' Failures such as a missing folder are logged, not shown, and the list may be left
            ' empty.
            LogError.Write(ex, "LoadList")
        End Try

    End Sub

#End Region

#Region "Button Clicks"

    Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        AddNew()
    End Sub

#End Region

#Region "Building"

    ''' <summary>
    ''' True tells the builder this is a new build, so every framework resource starts in the
    ''' available list and none are selected.
    ''' </summary>
    Private Sub AddNew()

        Try
            Dim frmBuilder As frmResourceSetBuilder
            'Ok, we're going to pass in the entire list of all the avialble resources that can be automated,
            'the parameters are host app, host framework, path where to save/open the file, and the boolean that this is a new build.
            frmBuilder = New frmResourceSetBuilder(HostApplication, HostFramework, PreferencesCVP.PreferenceFolderShared, True)
            frmBuilder.txtSetName.Text = "Untitled Set"
            Dim res As Act.Framework.ActivityResources.ActivityResource
            For Each res In HostFramework.ActivityResources.GetResources
                frmBuilder.lbAvail.Items.Add(New Classes.Objects.ObjectNamed(res, res.Name))
            Next
            ' The builder lists hold Classes.Objects.ObjectNamed items, which are shown through
            ' DisplayName, unlike ListBox1's Name.
            frmBuilder.lbAvail.DisplayMember = "DisplayName"
            frmBuilder.lbAvail.ValueMember = "Value"
            frmBuilder.lbSelected.DisplayMember = "DisplayName"
            frmBuilder.lbSelected.ValueMember = "Value"
            ' Modal, so LoadList runs only after the builder closes and picks up any file it
            ' saved.
            frmBuilder.ShowDialog()
            frmBuilder.Dispose()
            LoadList()
        Catch ex As Exception
            LogError.Write(ex, "AddNew")
        End Try
        
    End Sub


    ''' <summary>
    ''' Reads ListBox1.SelectedItem without checking it; the button is enabled and the double-click
    ''' calls it only when an item is selected.
    ''' </summary>
    Private Sub UiBtnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnModify.Click

        'Ok, you passed in the entire list, but you already have a files of resources we can fill out.
        'So later, enumerate the resources and similar the string names and enabled, to prefigure choices.
        Dim frmBuilder As New frmResourceSetBuilder(HostApplication, HostFramework, PreferencesCVP.PreferenceFolderShared, False)

        frmBuilder.txtSetName.Text = ListBox1.SelectedItem.value.ToString.Replace(".res", "")


        Dim j As New Gallanex.Common.GridEx.Rules()

        ' The file name is appended straight to PreferenceFolderShared, so the folder value must
        ' already end with a separator for this path to resolve.
        j = Classes.Activities.LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.PreferenceFolderShared + ListBox1.SelectedItem.value)

        Dim view As New DataView
        'adds all resources to the list of not selected.
        'then after that loops through all resoruces, and once found (once the resorce is not false),
        'then it moves it to the list box of selected.

        Dim drv As DataRowView
        ' First pass: a resource goes to the available list unless some Rules row is enabled with
        ' a key equal to its name. With rows A (enabled) and B (disabled) and resources A, B, C,
        ' the available list gets B and C.
        For Each res As Act.Framework.ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources
            Dim EnabledFlag As Boolean = False
            view.Table = j.Tables("Rules")
            view.Sort = "SortID"
            'loop through dataview with selected items
            For Each drv In view
                If drv.Row.Item("isEnabled") = True And drv.Row.Item("key") = res.Name Then
                    'the for loop stops once it is found,
                    'doesnt need to go through everthing, just the ones selected.
                    EnabledFlag = True
                    Exit For
                End If
            Next
            If EnabledFlag = False Then
                frmBuilder.lbAvail.Items.Add(New Classes.Objects.ObjectNamed(res, res.Name))
            End If

        Next

        'then once the false items are all populated, the true items are added here.
        view.Table = j.Tables("Rules")
        view.Sort = "SortID"
        For Each drv In view
            'loop through act framework view
            If drv.Row.Item("isEnabled") = True Then
                For Each res As Act.Framework.ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources
                    If drv.Row.Item("key") = res.Name Then
                        'the for loop stops once it is found,
                        'doesnt need to go through everthing, just the ones selected.
                        frmBuilder.lbSelected.Items.Add(New Classes.Objects.ObjectNamed(res, res.Name))
                        Exit For
                    End If
                Next
            End If
        Next

        frmBuilder.lbAvail.DisplayMember = "DisplayName"
        frmBuilder.lbAvail.ValueMember = "Value"
        frmBuilder.lbSelected.DisplayMember = "DisplayName"
        frmBuilder.lbSelected.ValueMember = "Value"
        ' As in AddNew, the list is reloaded after the modal builder closes so renamed or saved
        ' sets appear.
        frmBuilder.ShowDialog()
        frmBuilder.Dispose()
        LoadList()

    End Sub

#End Region

#Region "Resouce Management"

    Private Sub uiBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDelete.Click
        Try

            Dim Answer As Boolean = False
            ' Button2 makes No the default, so pressing Enter does not delete.
            Answer = MessageBox.Show("Are you sure you want to delete " + ListBox1.SelectedItem.value.ToString.Replace(".res", "") + "?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes
            If Answer = True Then
                Dim Path As String = String.Empty
                Path = PreferencesCVP.PreferenceFolderShared
                Dim TempFile = Path + ListBox1.SelectedItem.value.ToString
                ' A file already gone from disk is skipped, and the list is still reloaded to drop
                ' it.
                If System.IO.File.Exists(TempFile) Then
                    System.IO.File.Delete(TempFile)
                End If
                LoadList()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    Private Sub uiBtnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDuplicate.Click

        Try


            Dim path As String = String.Empty
            path = PreferencesCVP.PreferenceFolderShared

            Dim oldfile As String
            Dim NewFile As String

            ' The Using block disposes the name prompt whether or not a copy is made.
            Using NewDuplicate As New Utilities.frmDataEntryTextBox
            NewDuplicate.label1.Text = "Enter new Resource Set name"
            NewDuplicate.Text = "Duplicate Resource Set"
            NewDuplicate.ShowDialog(HostApplication)

            ' Both OK and a non-empty name are required; otherwise nothing is copied.
            If NewDuplicate.DialogResult = Windows.Forms.DialogResult.OK And NewDuplicate.TextBox1.Text <> "" Then
                oldfile = path + "\" + ListBox1.SelectedItem.value.ToString()
                NewFile = path + "\" + NewDuplicate.TextBox1.Text.Trim() + ".res"
                ' File.Copy without overwrite throws if the new name already exists; the error is
                ' logged and the list is left as it was.
                System.IO.File.Copy(oldfile, NewFile)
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

    ''' <summary>
    ''' The guard keeps an empty-area double-click from reaching Modify, which reads SelectedItem.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedItem IsNot Nothing Then
            UiBtnModify_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Modify, Delete and Duplicate all act on the selected file, so they are enabled only while
    ''' one is selected.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        UiBtnModify.Enabled = Not (ListBox1.SelectedItems.Count = 0)
        uiBtnDelete.Enabled = Not (ListBox1.SelectedItems.Count = 0)
        uiBtnDuplicate.Enabled = Not (ListBox1.SelectedItems.Count = 0)
    End Sub


#End Region

End Class
