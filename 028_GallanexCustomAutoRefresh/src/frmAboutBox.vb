''' <summary>
''' The AutoRefresh settings: the Timer.* preferences that AutoRefresh reads (refresh timer, its minutes,
''' saving the current records first, idle refresh and its minutes). OK saves them.
''' </summary>
Public Class frmAboutBox
    Inherits System.Windows.Forms.Form

    Private Preferences As Preferences
    Private AssemblyInfo As New AssemblyInfo
    Friend WithEvents chkAutoRefresh As New CheckBox With {.Text = "Refresh the view every", .AutoSize = True, .Location = New Point(12, 60)}
    Friend WithEvents numAutoRefreshMinutes As New NumericUpDown With {.DecimalPlaces = 1, .Maximum = 1440, .Increment = 0.5D, .Location = New Point(200, 58), .Width = 70}
    Friend WithEvents chkSaveBeforeRefresh As New CheckBox With {.Text = "Save the current records before refreshing", .AutoSize = True, .Location = New Point(30, 88)}
    Friend WithEvents chkIdleRefresh As New CheckBox With {.Text = "Refresh when idle for", .AutoSize = True, .Location = New Point(12, 120)}
    Friend WithEvents numIdleRefreshMinutes As New NumericUpDown With {.DecimalPlaces = 1, .Maximum = 1440, .Increment = 0.5D, .Location = New Point(200, 118), .Width = 70}
    Friend WithEvents OKButton As New Button With {.Text = "OK", .Location = New Point(200, 160)}
    Friend WithEvents CancelButton1 As New Button With {.Text = "Cancel", .Location = New Point(285, 160), .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal Preferences As Preferences)
        Me.Preferences = Preferences
        Me.Text = "About " & AssemblyInfo.Title
        Me.ClientSize = New Size(375, 200)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.Add(New Label With {.Text = AssemblyInfo.Product & "  Version " & AssemblyInfo.Version, .AutoSize = True, .Location = New Point(12, 12)})
        Me.Controls.Add(New Label With {.Text = "minutes", .AutoSize = True, .Location = New Point(275, 62)})
        Me.Controls.Add(New Label With {.Text = "minutes", .AutoSize = True, .Location = New Point(275, 122)})
        Me.Controls.AddRange(New Control() {chkAutoRefresh, numAutoRefreshMinutes, chkSaveBeforeRefresh, chkIdleRefresh, numIdleRefreshMinutes, OKButton, CancelButton1})
        Me.AcceptButton = OKButton
        Me.CancelButton = CancelButton1

        chkAutoRefresh.Checked = Preferences.GetValue("Timer.AutoRefresh") = "TRUE"
        chkSaveBeforeRefresh.Checked = Preferences.GetValue("Timer.SaveBeforeRefresh") = "TRUE"
        chkIdleRefresh.Checked = Preferences.GetValue("Timer.IdleRefresh") = "TRUE"
        numAutoRefreshMinutes.Value = Minutes(Preferences.GetValue("Timer.AutoRefreshMinutes"), 5)
        numIdleRefreshMinutes.Value = Minutes(Preferences.GetValue("Timer.IdleRefreshMinutes"), 10)
    End Sub

    Private Shared Function Minutes(ByVal Value As String, ByVal DefaultMinutes As Decimal) As Decimal
        Dim d As Decimal
        If Decimal.TryParse(Value, d) Then Return d
        Return DefaultMinutes
    End Function

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        Preferences.SetValue("Timer.AutoRefresh", IIf(chkAutoRefresh.Checked, "TRUE", "FALSE"))
        Preferences.SetValue("Timer.AutoRefreshMinutes", numAutoRefreshMinutes.Value.ToString)
        Preferences.SetValue("Timer.SaveBeforeRefresh", IIf(chkSaveBeforeRefresh.Checked, "TRUE", "FALSE"))
        Preferences.SetValue("Timer.IdleRefresh", IIf(chkIdleRefresh.Checked, "TRUE", "FALSE"))
        Preferences.SetValue("Timer.IdleRefreshMinutes", numIdleRefreshMinutes.Value.ToString)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
