Imports ACT.Framework
Imports Gallanex.Common.Utilities

Public Class wzdSelectTable

    ''' <summary>
    ''' Gets the entity script for the selected custom table.
    ''' </summary>
    ''' <value>The entity script for the selected custom table.</value>
    ''' <returns>Returns a Script to open the selected table based on the Edit checkbox.</returns>
    Public ReadOnly Property GetEntityScript() As String
        Get
            ' Call only after a table is selected. OK is enabled only while the list has a
            ' selection, and Value holds the table name written into the script.
            Dim lCustomTable As String = CType(lstCustomTables.SelectedItem, Objects.ObjectNamed).Value.ToString()

            If chkEdit.Checked Then
                ' vbCr separates the comment line from the call line in the returned script.
                Return "//Create and edit a new record" & vbCr & _
                        "Script.EditCustom(App,""" & lCustomTable & """)"
            Else
                Return "//Create a new record" & vbCr & _
                         "Script.CreateCustom(App,""" & lCustomTable & """)"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Gets the text of the button
    ''' </summary>
    ''' <value>Text.</value>
    Public ReadOnly Property GetButtonText() As String
        Get
            Return txtButtonText.Text
        End Get
    End Property

    ''' <summary>
    ''' Gets the name of the selected custom table.
    ''' </summary>
    ''' <value>The name of the custom table.</value>
    ''' <returns>Returns the DisplayName of the selected table.</returns>
    Public ReadOnly Property GetEntityName() As String
        Get
            Return lstCustomTables.SelectedItem.DisplayName
        End Get
    End Property

    Private NoFields As Boolean = False
    Private HostFramework As ACTFramework

    ''' <summary>
    ''' The Constructor, pass the host form
    ''' </summary>
    ''' <param name="HostFramework">Link to ACT! Application</param>
    ''' <param name="tabelName">Table Name Selected from the Menu rightclick</param>
    Public Sub New(ByVal HostFramework As ACTFramework, ByVal btn As CustomControls.ButtonGallanex, ByVal tabelName As String, ByVal ledit As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.chkEdit.Checked = ledit
        ' A caption of "_blank" is shown as an empty text box.
        txtButtonText.Text = IIf(btn.Text = "_blank", "", btn.Text)
        uiBtnDesign.Text = txtButtonText.Text
        uiBtnDesign.ImageOptions.Image = btn.Image

        ' The list must be filled before the loop below can preselect an item.
        PopulateCustomTables()

        For Each lItem In lstCustomTables.Items
            Dim lTypeFields As Objects.ObjectNamed = CType(lItem, Objects.ObjectNamed)
            ' The match is by Name. If no item matches, nothing is selected and OK stays disabled.
            If lTypeFields.Name = tabelName Then
                lstCustomTables.SelectedItem = lTypeFields
                Exit For
            End If
        Next

    End Sub

    Public Sub PopulateCustomTables()
        Try
            ' Clearing first means repeated calls do not add duplicate entries.
            lstCustomTables.Items.Clear()

            Dim lCustomTables() = HostFramework.CustomEntities.GetCustomSubEntities()
            For Each lCustomTable In lCustomTables
                ' These two entities are left out of the list offered to the user.
                If lCustomTable.Name <> ACTData.GALLANEX_EXTENDED_ACTIVITY And lCustomTable.Name <> ACTData.GALLANEX_RELATION_ENTITY_NAME Then
                    lstCustomTables.Items.Add(New Objects.ObjectNamed(lCustomTable.Name, lCustomTable.DisplayName))
                End If
            Next

            'Set the Display Property of the ListBox
            lstCustomTables.DisplayMember = "Name"
            lstCustomTables.Sorted = True
        Catch ex As Exception
            ' On failure the error is only logged, so the list may be empty or partly filled.
            LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomTables")
        End Try
    End Sub

    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCustomTables.SelectedIndexChanged
        ' This keeps OK disabled until a table is chosen, which GetEntityScript and GetEntityName
        ' depend on.
        uiBtnOK.Enabled = lstCustomTables.SelectedIndex > -1

    End Sub

    Private Sub uiBtnGetImage_Click(sender As Object, e As EventArgs) Handles btnImage.Click
        Try
            ' This folder is only the dialog's starting location. Any file may still be chosen.
            Dim lPath = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"
            Dim lDlg = New OpenFileDialog

            lDlg.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            lDlg.InitialDirectory = lPath
            lDlg.Title = "Impact Suite"

            If lDlg.ShowDialog() = DialogResult.OK Then
                Using lFileStream = New System.IO.FileStream(lDlg.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    Using lImage = System.Drawing.Image.FromStream(lFileStream)
                        uiBtnDesign.ImageOptions.Image = New System.Drawing.Bitmap(lImage)
                    End Using
                End Using
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetImage_Click")
        End Try

    End Sub

    Private Sub IButton1_Click(sender As Object, e As EventArgs) Handles btnImageRemove.Click
        uiBtnDesign.ImageOptions.Image = Nothing

    End Sub

    Private Sub txtButtonText_KeyUp(sender As Object, e As EventArgs) Handles txtButtonText.TextChanged
        Dim btext As CustomControls.TextBoxRounded = CType(sender, CustomControls.TextBoxRounded)
        uiBtnDesign.Text = btext.Text
    End Sub

    Private Sub uiBtnDesign_Click(sender As Object, e As EventArgs) Handles uiBtnDesign.Click
        MessageBox.Show("Thank you!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
