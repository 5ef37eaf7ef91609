Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

''' <summary>
''' Written: the Sidekick's Find window (no folder holds it). It looks for the text typed in the rows
''' of the grid of the view shown and moves to the next row holding it.
''' </summary>
Public Class frmFind
    Inherits System.Windows.Forms.Form

    Private HostFramework As Act.Framework.ActFramework
    Private GridEX As Janus.Windows.GridEX.GridEX
    Private Preferences As Preferences_StandAlone

    Friend WithEvents txtFind As TextBox
    Friend WithEvents btnFindNext As Button
    Friend WithEvents btnClose As Button
    Friend picEntity As PictureBox

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEX As Janus.Windows.GridEX.GridEX, _
                   ByVal Preferences As Preferences_StandAlone, ByVal ViewMode As frmSidekick.ViewMode, ByVal EntityName As String, ByVal EntityImage As Image)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.GridEX = GridEX
        Me.Preferences = Preferences
        Me.Text = "Find " & EntityName
        picEntity.Image = EntityImage
        If Preferences IsNot Nothing Then txtFind.Text = Preferences.GetValue("LastFind")
    End Sub

    Private Sub InitializeComponent()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(420, 80)
        picEntity = New PictureBox With {.Name = "picEntity", .Location = New Point(12, 12), .Size = New Size(32, 32), .SizeMode = PictureBoxSizeMode.Zoom}
        txtFind = New TextBox With {.Name = "txtFind", .Location = New Point(56, 14), .Size = New Size(270, 20)}
        btnFindNext = New Button With {.Name = "btnFindNext", .Text = "Find Next", .Location = New Point(336, 12), .Size = New Size(75, 23)}
        btnClose = New Button With {.Name = "btnClose", .Text = "Close", .Location = New Point(336, 44), .Size = New Size(75, 23), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {picEntity, txtFind, btnFindNext, btnClose})
        Me.AcceptButton = btnFindNext
        Me.CancelButton = btnClose
    End Sub

    ''' <summary>Moves the grid to the next row (after the current one, wrapping) with a cell holding the text.</summary>
    Private Sub btnFindNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFindNext.Click
        Try
            If GridEX Is Nothing OrElse txtFind.Text = String.Empty Then Exit Sub
            If Preferences IsNot Nothing Then Preferences.SetValue("LastFind", txtFind.Text)
            Dim rows() As Janus.Windows.GridEX.GridEXRow = GridEX.GetRows()
            Dim start As Integer = GridEX.Row
            For n As Integer = 1 To rows.Length
                Dim row As Janus.Windows.GridEX.GridEXRow = rows((start + n + rows.Length) Mod rows.Length)
                For Each cell As Janus.Windows.GridEX.GridEXCell In row.Cells
                    If cell.Text IsNot Nothing AndAlso cell.Text.IndexOf(txtFind.Text, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        GridEX.Row = row.Position
                        Me.DialogResult = DialogResult.OK
                        Exit Sub
                    End If
                Next
            Next
            MessageBox.Show("""" & txtFind.Text & """ was not found.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogError.Write(ex, "frmFind:FindNext")
        End Try
    End Sub

End Class
