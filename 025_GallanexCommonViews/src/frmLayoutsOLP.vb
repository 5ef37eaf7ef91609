Imports System.IO
Imports Gallanex.Common.Classes
''' <summary>
''' The opportunity list's layout dialog (its OpenSelectLayouts opens it; no folder held it). It lists the
''' ".Layout" files of the list's layout folder; Create saves the grid as a new layout (at once when the dialog
''' is opened to add one), Remove deletes one, Select closes with OK and the list then loads the selected
''' layout, Cancel closes without one.
''' </summary>
Public Class frmLayoutsOLP
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSelect As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton

    Private mGrid As Janus.Windows.GridEX.GridEX
    Private PreferencesOLP As Preferences_OpportunityList
    Private lAddingNew As Boolean

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal UsrViewOpportunityList As UsrViewOpportunityList, ByVal PreferencesOLP As Preferences_OpportunityList, ByVal lAddingNew As Boolean)
        InitializeComponent()
        Me.PreferencesOLP = PreferencesOLP
        Me.lAddingNew = lAddingNew
    End Sub

    Public Sub SetGrid(ByVal GridEX As Janus.Windows.GridEX.GridEX)
        mGrid = GridEX
    End Sub

    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.uiBtnSelect = New Janus.Windows.EditControls.UIButton
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.SuspendLayout()
        Me.ListBox1.Location = New System.Drawing.Point(8, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(168, 199)
        Me.ListBox1.Sorted = True
        Me.uiBtnSelect.Location = New System.Drawing.Point(192, 16)
        Me.uiBtnSelect.Name = "uiBtnSelect"
        Me.uiBtnSelect.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnSelect.Text = "&Select"
        Me.uiBtnCancel.Location = New System.Drawing.Point(192, 56)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnCancel.Text = "&Cancel"
        Me.uiBtnAdd.Location = New System.Drawing.Point(192, 136)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnAdd.Text = "&Create"
        Me.uiBtnRemove.Location = New System.Drawing.Point(192, 176)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnRemove.Text = "Remove"
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(282, 216)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ListBox1, Me.uiBtnSelect, Me.uiBtnCancel, Me.uiBtnAdd, Me.uiBtnRemove})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLayoutsOLP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layouts"
        Me.ResumeLayout(False)
    End Sub

    Private ReadOnly Property LayoutFolder() As String
        Get
            Return PreferencesOLP.AppLayoutFolder
        End Get
    End Property

    Private Sub frmLayoutsOLP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadList()
        ' The current layout (its file name less ".Layout") is selected.
        Dim current As String = PreferencesOLP.GetValue("CurrentLayout")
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
        Dim frmAddNewLayout As New frmLayoutOLP_add(PreferencesOLP)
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
