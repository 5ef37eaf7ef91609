Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

''' <summary>
''' Written: the Sidekick's log-on window (no folder holds the Sidekick's; the other folders' log-on
''' windows open a database connection of their own, not the ACT! framework). It logs the main
''' window's framework on to the database file chosen, as the user and password typed.
''' </summary>
Public Class frmLogin
    Inherits System.Windows.Forms.Form

    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_StandAlone
    Private PadFile As String = String.Empty

    Friend WithEvents txtDatabase As TextBox
    Friend WithEvents txtUser As TextBox
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    Public ReadOnly Property getSelectedPadFile() As String
        Get
            Return PadFile
        End Get
    End Property

    Public Property UserName() As String
        Get
            Return txtUser.Text
        End Get
        Set(ByVal value As String)
            txtUser.Text = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal value As String)
            txtPassword.Text = value
        End Set
    End Property

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_StandAlone, ByVal PadFile As String)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.PadFile = PadFile
        txtDatabase.Text = PadFile
        If Preferences IsNot Nothing AndAlso Preferences.GetValue("Lastusr") <> String.Empty Then txtUser.Text = Security.Decrypt(Preferences.GetValue("Lastusr"))
    End Sub

    Private Sub InitializeComponent()
        Me.Text = "Log On to ACT! Database"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(420, 150)
        txtDatabase = New TextBox With {.Name = "txtDatabase", .Location = New Point(110, 12), .Size = New Size(220, 20)}
        btnBrowse = New Button With {.Name = "btnBrowse", .Text = "Browse...", .Location = New Point(336, 10), .Size = New Size(75, 23)}
        txtUser = New TextBox With {.Name = "txtUser", .Location = New Point(110, 42), .Size = New Size(220, 20)}
        txtPassword = New TextBox With {.Name = "txtPassword", .Location = New Point(110, 72), .Size = New Size(220, 20), .UseSystemPasswordChar = True}
        btnOK = New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(255, 112), .Size = New Size(75, 23)}
        btnCancel = New Button With {.Name = "btnCancel", .Text = "Cancel", .Location = New Point(336, 112), .Size = New Size(75, 23), .DialogResult = DialogResult.Cancel}
        Me.Controls.Add(New Label With {.Text = "Database:", .Location = New Point(12, 15), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = "User Name:", .Location = New Point(12, 45), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = "Password:", .Location = New Point(12, 75), .AutoSize = True})
        Me.Controls.AddRange(New Control() {txtDatabase, btnBrowse, txtUser, txtPassword, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Using fdlg As New OpenFileDialog
            fdlg.Title = "Open: ACT! Database"
            fdlg.Filter = "ACT Database Files|*.pad|All Files| *.*"
            If fdlg.ShowDialog(Me) = DialogResult.OK Then txtDatabase.Text = fdlg.FileName
        End Using
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim myCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor
            HostFramework.LogOn(txtDatabase.Text, txtUser.Text.Trim, txtPassword.Text)
            PadFile = txtDatabase.Text
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "frmLogin:Logon")
            MessageBox.Show("Could not log on to " & System.IO.Path.GetFileNameWithoutExtension(txtDatabase.Text) & ". Verify the user name and password, and try again." & vbCr & vbCr & ex.Message, _
                            "SideKick 2011 for ACT!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = myCursor
        End Try
    End Sub

End Class
