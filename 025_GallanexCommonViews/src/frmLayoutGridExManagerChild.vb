Imports System.IO
Imports System.Windows.Forms
Imports Act.Framework
Imports Gallanex.Common.Utilities

''' <summary>
''' Written from its callers (the attached custom-table grid's "Column Layouts" commands, AttachedToCustomTable):
''' no folder holds it. Lists the child table's saved grid layouts (the *.Child.Layout files of its shared
''' preference folder); New saves the grid's current layout under a name, Delete removes the selected file.
''' OK gives the chosen file name in ListBoxSelectedItem.
''' </summary>
Public Class frmLayoutGridExManagerChild
    Inherits System.Windows.Forms.Form

    Private ReadOnly HostFramework As ActFramework
    Private ReadOnly GridEX As Janus.Windows.GridEX.GridEX
    Private ReadOnly LayoutFolder As String
    Private ReadOnly lstLayouts As New ListBox
    Private ReadOnly btnNew As New Button
    Private ReadOnly btnDelete As New Button
    Private ReadOnly btnOK As New Button
    Private ReadOnly btnCancel As New Button

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ChildEntityName As String,
                   ByVal GridEX As Janus.Windows.GridEX.GridEX, ByVal lAddingNew As Boolean,
                   ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)
        Me.HostFramework = HostFramework
        Me.GridEX = GridEX

        ' The same folder the grid reads its layout from: the child table's shared preference folder.
        Dim PreferencesNetwork As New Gallanex.Common.Classes.Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                                                 HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
        Dim PreferencesEntity As New Gallanex.Common.Classes.Preferences_View(PreferencesNetwork.PreferenceFolder,
                                                                              HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase,
                                                                              ChildEntityName, IIf(PreferencesNetwork.SharedPreferences = "TRUE", True, False), String.Empty)
        LayoutFolder = PreferencesEntity.PreferenceFolderShared

        Text = "Column Layouts - " & ChildEntityName
        ClientSize = New System.Drawing.Size(360, 260)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        lstLayouts.Name = "lstLayouts"
        lstLayouts.SetBounds(12, 12, 240, 236)
        btnNew.Name = "btnNew" : btnNew.Text = "New..." : btnNew.SetBounds(264, 12, 84, 26)
        btnDelete.Name = "btnDelete" : btnDelete.Text = "Delete" : btnDelete.SetBounds(264, 44, 84, 26)
        btnOK.Name = "btnOK" : btnOK.Text = "OK" : btnOK.SetBounds(264, 190, 84, 26) : btnOK.DialogResult = DialogResult.OK
        btnCancel.Name = "btnCancel" : btnCancel.Text = "Cancel" : btnCancel.SetBounds(264, 222, 84, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lstLayouts, btnNew, btnDelete, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler btnNew.Click, AddressOf btnNew_Click
        AddHandler btnDelete.Click, AddressOf btnDelete_Click
        AddHandler lstLayouts.DoubleClick, Sub() If lstLayouts.SelectedItem IsNot Nothing Then DialogResult = DialogResult.OK

        LoadLayouts(Nothing)
        ' Opened to add one, the form asks for the new layout's name first.
        If lAddingNew Then AddHandler Shown, Sub() btnNew.PerformClick()
    End Sub

    ''' <summary>The layout file chosen (its name in the child table's shared folder); empty when none is.</summary>
    Public ReadOnly Property ListBoxSelectedItem() As String
        Get
            If lstLayouts.SelectedItem Is Nothing Then Return String.Empty
            Return lstLayouts.SelectedItem.ToString
        End Get
    End Property

    Private Sub LoadLayouts(ByVal sSelect As String)
        lstLayouts.Items.Clear()
        If Directory.Exists(LayoutFolder) Then
            For Each sFile As String In Directory.GetFiles(LayoutFolder, "*.Child.Layout")
                lstLayouts.Items.Add(Path.GetFileName(sFile))
            Next
        End If
        If sSelect IsNot Nothing Then lstLayouts.SelectedItem = sSelect
        btnDelete.Enabled = lstLayouts.Items.Count > 0
    End Sub

    ''' <summary>Saves the grid's current layout as a new layout file and selects it.</summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sName As String = Microsoft.VisualBasic.Interaction.InputBox("Name of the new layout:", Text, String.Empty).Trim
        If sName = String.Empty Then Exit Sub
        For Each c As Char In Path.GetInvalidFileNameChars()
            sName = sName.Replace(c, "_"c)
        Next
        Dim sFile As String = sName & ".Child.Layout"
        Try
            Directory.CreateDirectory(LayoutFolder)
            Using fs As New FileStream(Path.Combine(LayoutFolder, sFile), FileMode.Create)
                GridEX.SaveLayoutFile(fs)
            End Using
        Catch ex As Exception
            LogError.Write(ex, "frmLayoutGridExManagerChild.New")
        End Try
        LoadLayouts(sFile)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        If lstLayouts.SelectedItem Is Nothing Then Exit Sub
        If MessageBox.Show("Delete the layout " & lstLayouts.SelectedItem.ToString & "?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Try
            File.Delete(Path.Combine(LayoutFolder, lstLayouts.SelectedItem.ToString))
        Catch ex As Exception
            LogError.Write(ex, "frmLayoutGridExManagerChild.Delete")
        End Try
        LoadLayouts(Nothing)
    End Sub

End Class
