' Options dialog that shows the Dymo label and post-action settings and writes them back when the
' user saves. The constructor stores the host framework and preferences, then fills both combo
' boxes with type names from the framework before applying the saved selections. Boolean settings
' are kept as the strings "TRUE" or "FALSE", which the load and save routines both depend on.
Imports Gallanex.Common.Classes
Imports Act.UI
Imports Act.Framework.Activities
Imports Act.Framework.Histories

Public Class frmOptions

#Region " Variables "
  ''' <summary>
  ''' Preference store read once at construction and written only through PreferencesSave.
  ''' </summary>
  Private Preferences As Preferences_Impact
  Private HostApplication As ActApplication
  Private HostFramework As Act.Framework.ActFramework
#End Region

#Region " Base "

  ''' <summary>
  ''' The fields must be assigned before PreferencesLoad runs, because loading reads HostFramework
  ''' and Preferences. Any exception is shown in a message box rather than rethrown, so the form is
  ''' still created, possibly with empty lists.
  ''' </summary>
  Public Sub New(ByVal hostapplication As ActApplication, ByVal hostframework As Act.Framework.ActFramework, ByVal preferences As Preferences_Impact)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Try
      Me.HostApplication = hostapplication
      Me.HostFramework = hostframework
      Me.Preferences = preferences
      SetupLabelObject()
      PreferencesLoad()
    Catch ex As Exception
      MessageBox.Show(ex.Message, "ERROR frmOptions", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Sub

  Private Sub SetupLabelObject()

  End Sub

  Private Sub ObjectDataEdit_Leave(ByVal sender As Object, ByVal e As EventArgs)
    Try

    Catch ex As Exception
      MessageBox.Show(ex.Message, "ERROR ObjectDataEdit_Leave", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub
#End Region

#Region " Button Event "
  ''' <summary>
  ''' When history creation is on, a history type must be chosen. On failure the dialog stays open
  ''' and nothing is saved; otherwise settings are saved before the form closes.
  ''' </summary>
  Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    'validation
    If chkPostCreateHistory.Checked Then
      If cboHistoryResult.SelectedItem Is Nothing Then
        MessageBox.Show("Please select a history type.", "DymoAct", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
      End If
    End If
    PreferencesSave()
    Me.Close()
  End Sub
#End Region

#Region " Function "

  Private Sub PreferencesLoad()
    Try
      ' The items are added before any saved value is selected, so a stored type name can match an
      ' existing entry.
      For Each oActivityType As Act.Framework.Activities.ActivityType In Me.HostFramework.Activities.GetActivityTypes(False)
        cboActivityType.Items.Add(oActivityType.Name)
      Next
      For Each oHistoryType As Act.Framework.Histories.HistoryType In Me.HostFramework.Histories.GetHistoryTypes()
        cboHistoryResult.Items.Add(oHistoryType.Name)
      Next
      ' Setting Sorted after the items are added sorts the items already in the list.
      cboActivityType.Sorted = True
      cboHistoryResult.DropDownStyle = ComboBoxStyle.DropDownList
      cboActivityType.DropDownStyle = ComboBoxStyle.DropDownList
      ' This flag is unchecked only when the stored value is exactly "FALSE", so any other value
      ' leaves it checked. The other flags are checked only on an exact "TRUE".
      chkTwoFieldonSameLine.Checked = IIf(Preferences.GetValue("Dymo.TwoFieldonSameLine") = "FALSE", False, True)
      chkPostCreateHistory.Checked = IIf(Preferences.GetValue("Dymo.PostAction.CreateHistory") = "TRUE", True, False)
      cboHistoryResult.SelectedItem = Preferences.GetValue("Dymo.PostAction.CreateHistory.Result")
      txtRegardingHistory.Text = Preferences.GetValue("Dymo.PostAction.CreateHistory.Regarding")
      txtNoteHistory.Text = Preferences.GetValue("Dymo.PostAction.CreateHistory.Note")
      chkPostCreateNote.Checked = IIf(Preferences.GetValue("Dymo.PostAction.CreateNote") = "TRUE", True, False)
      txtNoteNote.Text = Preferences.GetValue("Dymo.PostAction.CreateNote.Note")
      chkPostCreateActivity.Checked = IIf(Preferences.GetValue("Dymo.PostAction.CreateActivity") = "TRUE", True, False)
      cboActivityType.SelectedItem = Preferences.GetValue("Dymo.PostAction.CreateActivity.Type")
    Catch ex As Exception
      MessageBox.Show(ex.Message, "ERROR PreferencesLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub PreferencesSave()
    Try
      ' Boolean.ToString yields "True" or "False", and ToUpper turns these into the "TRUE" or
      ' "FALSE" strings that PreferencesLoad compares against.
      Preferences.SetValue("Dymo.TwoFieldonSameLine", chkTwoFieldonSameLine.Checked.ToString.ToUpper)
      Preferences.SetValue("Dymo.PostAction.CreateHistory", chkPostCreateHistory.Checked.ToString.ToUpper)
      Preferences.SetValue("Dymo.PostAction.CreateHistory.Result", CStr(cboHistoryResult.SelectedItem))
      Preferences.SetValue("Dymo.PostAction.CreateHistory.Regarding", txtRegardingHistory.Text)
      Preferences.SetValue("Dymo.PostAction.CreateHistory.Note", txtNoteHistory.Text)
      Preferences.SetValue("Dymo.PostAction.CreateNote", chkPostCreateNote.Checked.ToString.ToUpper)
      Preferences.SetValue("Dymo.PostAction.CreateNote.Note", txtNoteNote.Text)
      Preferences.SetValue("Dymo.PostAction.CreateActivity", chkPostCreateActivity.Checked.ToString.ToUpper)
      Preferences.SetValue("Dymo.PostAction.CreateActivity.Type", CStr(cboActivityType.SelectedItem))
    Catch ex As Exception
      MessageBox.Show(ex.Message, "ERROR PreferencesSave", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub
#End Region

  Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

  End Sub

  Private Sub cboHistoryType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

  End Sub
End Class
