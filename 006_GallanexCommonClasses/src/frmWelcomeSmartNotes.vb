' Startup prompt asking whether to add a table. It returns Yes or No through DialogResult, and the
' checkbox writes the ShowStartupWizardExtendedTables setting into the Preferences object that the
' constructor received from the caller.
#Region "usings"

#End Region

Friend Class frmWelcomeSmartNotes

#Region "members"
    Private Preferences As Preferences_SmartNotes
#End Region

#Region "constructors"
Public Sub New(ByVal Preferences As Preferences_SmartNotes)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Preferences = Preferences
    End Sub
#End Region

#Region "properties"

#End Region

#Region "methods"

#End Region

#Region "events"
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' Don't add table.
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub UiChkMaster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkMaster.CheckedChanged
        ' The setting is the inverse of the checkbox: checked stores "FALSE" and unchecked stores
        ' "TRUE". It is written on every toggle, before either button closes the form.
        If Me.UiChkMaster.Checked Then
            Me.Preferences.SetValue("ShowStartupWizardExtendedTables", "FALSE")
        Else
            Me.Preferences.SetValue("ShowStartupWizardExtendedTables", "TRUE")
        End If
    End Sub

    Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
        ' Add table.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
#End Region

End Class
