' Handles the print dialog's control events, each of which either recomputes the shown document
' name or writes a value into one of the form's preference stores. GetDocumentName is called again
' after anything it may depend on changes: the prefix, the name-field choice or the child merge
' code. Sub-dialogs are shown modally and disposed afterward. Sharing PreferencesPrint with the
' options dialog lets its edits reach the template list.
Imports Act.Framework.ManagersAndObjects
Imports Act.Shared

Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Views

Partial Public Class frmDialogPrintEntity
    Inherits FormGallanex

#Region "- Private variables"
#End Region
#Region "- Events"
#Region "- Form Events"

#End Region
#Region "- Control Events"
    Private Sub cboDocNameUseField_SelectedIndexChanged(sender As Object, e As EventArgs)
        Me.txtDocumentname.Text = GetDocumentName()
    End Sub

    Private Sub uiBtnOptions_Click(sender As Object, e As EventArgs) Handles uiBtnOptions.Click
        Dim _Frm As New frmDialogPrintEntityOptions(Me.HostFramework, Me.PreferencesPrint)
        _Frm.ShowDialog()
        _Frm.Dispose()

        'update no matter if the user cancels
        PopulateListTemplates()
    End Sub

    Private Sub btnDocumentName_Click(sender As Object, e As EventArgs) Handles btnDocumentName.Click
        ' The child merge code is stored per host table under a key ending in the table name, so
        ' each table keeps its own setting.
        Dim frmDocNameChildMerg As New frmDialogPrintEntityDocName(HostFramework, Me.PreferencesEntity.GetValue("Document.Name.Child.MergCode." + HostTableName.ToString), HostTableName)

        ' Only an OK result stores the new code and rebuilds the name, so a cancel leaves both
        ' unchanged.
        If frmDocNameChildMerg.ShowDialog = Windows.Forms.DialogResult.OK Then
            PreferencesEntity.SetValue("Document.Name.Child.MergCode." + HostTableName.ToString, frmDocNameChildMerg.GetNameChildMergCode)
            Me.txtDocumentname.Text = Me.GetDocumentName
        End If
        frmDocNameChildMerg.Dispose()
    End Sub

    ''' <summary>
    ''' USEOLD is written as the inverse of ChkUseNewer. Returning Retry and closing lets the caller
    ''' reopen the dialog in the chosen mode.
    ''' </summary>
    Private Sub ChkUseOlder_CheckedChanged(sender As Object, e As EventArgs)
        If ChkUseNewer.Checked Then
            Me.Preferences.SetValue("Document.Entity.USEOLD", "FALSE")
        Else
            Me.Preferences.SetValue("Document.Entity.USEOLD", "TRUE")
        End If

        Me.DialogResult = DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub cboRunReportMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRunReportMode.SelectedIndexChanged
        ' Indexes 0 to 4 map to fixed run-mode strings. Index 0 and any other value, such as -1
        ' with no selection, store ProcessAutoRun.
        Select Case Me.cboRunReportMode.SelectedIndex
            Case 0
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "ProcessAutoRun")
            Case 1
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "InternalRun")
            Case 2
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "InternalAutoRun")
            Case 3
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "ProcessStart")
            Case 4
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "ProcessStartAdmin")
            Case Else
                    Me.PreferencesPrint.SetValue("Report.RunMode.v12", "ProcessAutoRun")
        End Select
    End Sub

    Private Sub btnLocation_Click(sender As Object, e As EventArgs) Handles btnLocation.Click
        Try
            Using _FolderBrowser As New FolderBrowserDialog()
                _FolderBrowser.Description = "Select the report folder"
                _FolderBrowser.ShowNewFolderButton = True

                ' The trailing backslash is trimmed before the existence check. An empty or
                ' missing path falls back to the Personal folder.
                Dim _InitialPath As String = Me.txtLocation.Text.Trim.TrimEnd("\"c)
                If String.IsNullOrWhiteSpace(_InitialPath) OrElse Not System.IO.Directory.Exists(_InitialPath) Then
                    _InitialPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
                _FolderBrowser.SelectedPath = _InitialPath

                If _FolderBrowser.ShowDialog(Me) = DialogResult.OK Then
                    ' The path is stored with exactly one trailing backslash, so picking
                    ' C:\Reports yields C:\Reports\.
                    Me.txtLocation.Text = _FolderBrowser.SelectedPath.TrimEnd("\"c) + "\"
                End If
            End Using
        Catch ex As Exception
            ' Failures are shown to the user and not rethrown, so the form stays open.
            MessageBox.Show("Unable to select the folder." + Environment.NewLine + Environment.NewLine + ex.Message, "Select Folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtFileNamePrefix_TextChanged(sender As Object, e As EventArgs) Handles txtFileNamePrefix.TextChanged
        ' Runs on every keystroke, keeping the name in step with the prefix.
        Me.txtDocumentname.Text = GetDocumentName()
    End Sub

#End Region

#End Region
End Class
