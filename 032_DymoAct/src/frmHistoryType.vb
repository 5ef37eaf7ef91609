''' <summary>
''' Lets the user set whether a history record is created after the Dymo post action, and with which
''' history type, regarding text and note. The constructor fills the type list from the framework's
''' history types and loads the saved values from the preferences object it is given. Save checks
''' the entries, writes all four preference keys through PreferencesSave, then closes the form.
''' Loading and saving both use that same preferences object.
''' </summary>
Public Class frmHistoryType

    ' Preferences Object
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    Public Sub New(ByVal actApplication As Act.UI.ActApplication, ByVal actFramework As Act.Framework.ActFramework, ByVal userPreferences As Gallanex.Common.Classes.Preferences_Impact)

        ' This call is required by the designer.
        InitializeComponent()

        Try

            HostApplication = actApplication
            HostFramework = actFramework
            Me.Preferences = userPreferences

            ' The checkbox starts unchecked each time the form opens, so saving without ticking it
            ' stores FALSE.
            chkPostCreateHistory.Checked = False
            ' The list is filled before the saved result is selected, so the stored name can match
            ' one of its entries.
            For Each oHistoryType As Act.Framework.Histories.HistoryType In HostFramework.Histories.GetHistoryTypes()
                cboHistoryResult.Items.Add(oHistoryType.Name)
            Next
            cboHistoryResult.SelectedItem = userPreferences.GetValue("Dymo.PostAction.CreateHistory.Result")
            txtRegardingHistory.Text = userPreferences.GetValue("Dymo.PostAction.CreateHistory.Regarding")
            txtNoteHistory.Text = userPreferences.GetValue("Dymo.PostAction.CreateHistory.Note")
        Catch ex As Exception
            ' Any failure while loading is shown in a message box, and the form still opens with
            ' whatever was filled in so far.
            MessageBox.Show(ex.Message, "ERROR frmOptions", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' Check user entries
            If chkPostCreateHistory.Checked = True Then
                ' A history type is required only when creation is ticked; otherwise saving goes
                ' ahead even with nothing selected.
                If cboHistoryResult.SelectedItem Is Nothing Then
                    MessageBox.Show("Please select a history type.", "DymoAct", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            ' An error inside PreferencesSave is reported there and not rethrown, so the form
            ' still closes.
            PreferencesSave()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR btnSave_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PreferencesSave()

        Try
            ' The flag is stored as upper-case text, so True is saved as "TRUE".
            Preferences.SetValue("Dymo.PostAction.CreateHistory", chkPostCreateHistory.Checked.ToString.ToUpper)
            Preferences.SetValue("Dymo.PostAction.CreateHistory.Result", CStr(cboHistoryResult.SelectedItem))
            Preferences.SetValue("Dymo.PostAction.CreateHistory.Regarding", txtRegardingHistory.Text)
            Preferences.SetValue("Dymo.PostAction.CreateHistory.Note", txtNoteHistory.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR PreferencesSave", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
