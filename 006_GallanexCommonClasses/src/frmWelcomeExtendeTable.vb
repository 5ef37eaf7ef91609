''' <summary>
''' A startup dialog reports the user's choice through DialogResult: Yes to add a table, No to
''' cancel. Its checkbox writes the opposite of its own state to the ShowStartupWizardExtendedTables
''' preference.
''' </summary>
Public Class frmWelcomeExtendeTable

  Private PreferencesDIT As Preferences_Impact
  Public Sub New(ByVal PreferencesDIT As Preferences_Impact)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Keeps the preferences object that the checkbox handler writes to.
    Me.PreferencesDIT = PreferencesDIT
    ' Add any initialization after the InitializeComponent() call.
  End Sub

  Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

    Me.DialogResult = Windows.Forms.DialogResult.No
    Me.Close()
  End Sub

  Private Sub UiChkMaster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkMaster.CheckedChanged
    ' The stored value is the inverse of the checkbox, so ticking it stores "FALSE" and clearing
    ' it stores "TRUE".
    If UiChkMaster.Checked = True Then
      PreferencesDIT.SetValue("ShowStartupWizardExtendedTables", "FALSE")
    Else
      PreferencesDIT.SetValue("ShowStartupWizardExtendedTables", "TRUE")
    End If
  End Sub

  Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
    Me.DialogResult = Windows.Forms.DialogResult.Yes
    Me.Close()
  End Sub


End Class
