' A welcome dialog that reports the user's choice to its caller through DialogResult: Yes for
' adding a table, No for cancel. Its checkbox writes the ShowStartupWizardExtendedTables
' preference through the constructor's Preferences_Impact.
Imports Gallanex.Common.Data
Imports Gallanex.Common.Base
Partial Public Class frmWelcomeExtendeTable
  Dim PreferencesDIT As Preferences_Impact
  Public Sub New(ByVal PreferencesDIT As Preferences_Impact)

    ' This call is required by the designer.
    InitializeComponent()
    Me.PreferencesDIT = PreferencesDIT
    ' Add any initialization after the InitializeComponent() call.

  End Sub
  Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs) Handles uiBtnCancel.Click
    DialogResult = System.Windows.Forms.DialogResult.No
    Me.Close()
  End Sub
  Private Sub UiChkMaster_CheckedChanged(sender As Object, e As EventArgs) Handles UiChkMaster.CheckedChanged
    ' The value is inverted: checked stores "FALSE" and unchecked stores "TRUE", as strings,
    ' written on every toggle rather than on close.
    If Me.UiChkMaster.Checked Then
      Me.PreferencesDIT.SetValue("ShowStartupWizardExtendedTables", "FALSE")
    Else
      Me.PreferencesDIT.SetValue("ShowStartupWizardExtendedTables", "TRUE")
    End If

  End Sub

  Private Sub btnAddTable_Click(sender As Object, e As EventArgs) Handles btnAddTable.Click
    DialogResult = System.Windows.Forms.DialogResult.Yes
    Me.Close()
  End Sub
End Class
