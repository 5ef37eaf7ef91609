Imports System.IO
Imports Gallanex.Common.Classes
''' <summary>
''' The task list's layout dialog (its OpenSelectLayouts opens it; no folder held it). It lists the
''' ".Layout" files of the task list's layout folder; Create saves the grid as a new layout (at once when
''' the dialog is opened to add one), Remove deletes one, Select closes with OK and the task list then
''' loads the selected layout, Cancel closes without one.
''' </summary>
Public Class frmLayoutsTLP
    Inherits System.Windows.Forms.Form

    Private mGrid As Janus.Windows.GridEX.GridEX
    Private PreferencesTLP As Preferences_TaskList
    Private usrViewTaskList As UsrViewTaskList
    Private lAddingNew As Boolean

    Public Sub New(ByVal usrViewTaskList As UsrViewTaskList, ByVal PreferencesTLP As Preferences_TaskList, ByVal lAddingNew As Boolean, ByVal GridEX As Janus.Windows.GridEX.GridEX)
        InitializeComponent()
        Me.usrViewTaskList = usrViewTaskList
        Me.PreferencesTLP = PreferencesTLP
        Me.lAddingNew = lAddingNew
        mGrid = GridEX
    End Sub

    Private ReadOnly Property LayoutFolder() As String
        Get
            Return PreferencesTLP.AppLayoutFolder
        End Get
    End Property

    Private Sub frmLayoutsTLP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadList()
        ' The current layout (its file name less ".Layout") is selected.
        Dim current As String = PreferencesTLP.GetValue("CurrentLayout")
        If current IsNot Nothing AndAlso current.EndsWith(".Layout") Then
            Me.ListBox1.SelectedItem = current.Substring(0, current.Length - 7)
        End If
        If lAddingNew Then AddLayout()
    End Sub

    Private Sub LoadList()
        ListBox1.Items.Clear()
        If Directory.Exists(LayoutFolder) Then
            For Each fileInfo As FileInfo In New DirectoryInfo(LayoutFolder).GetFiles("*.Layout")
                ListBox1.Items.Add(fileInfo.Name.Substring(0, fileInfo.Name.Length - 7))
            Next
        End If
    End Sub

    ''' <summary>Saves the grid as a layout under the name the user gives and selects it.</summary>
    Private Sub AddLayout()
        Dim frmAddNewLayout As New frmLayoutTLP_add(LayoutFolder)
        frmAddNewLayout.txtLayoutName.Text = ""
        If frmAddNewLayout.ShowDialog() = DialogResult.OK AndAlso frmAddNewLayout.txtLayoutName.Text.Trim <> "" Then
            Directory.CreateDirectory(LayoutFolder)
            GridExSaveLayouts(LayoutFolder & frmAddNewLayout.txtLayoutName.Text.Trim & ".Layout", mGrid)
            LoadList()
            ListBox1.SelectedItem = frmAddNewLayout.txtLayoutName.Text.Trim
        End If
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        AddLayout()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        If ListBox1.SelectedItem Is Nothing Then Return
        If MessageBox.Show("Are you sure you want to remove " & ListBox1.SelectedItem.ToString.Trim & "?", "Delete", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            If File.Exists(LayoutFolder & ListBox1.SelectedItem.ToString & ".Layout") Then
                File.Delete(LayoutFolder & ListBox1.SelectedItem.ToString & ".Layout")
            End If
            LoadList()
        End If
    End Sub

    Private Sub uiBtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelect.Click
        If ListBox1.SelectedItem Is Nothing Then Return
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
