' Lets the user tick reports in a grid, then copies each ticked report's file into a new temporary
' folder and zips that folder to a path the user chooses, with an optional password. The
' constructor binds the reports table and can flatten the grid first. The OK handler checks the
' selection and the passwords before it shows the save dialog, and it removes the temporary folder
' whether or not zipping succeeds. Any exception is logged and shown in a message box, not passed
' on to the caller.
Imports System.IO
Imports Janus.Windows.GridEX
Public Class frmExport

    Sub New(ByVal odtReportsTable As DataTable, ByVal ShowGroup As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' When ShowGroup is False, grouping is cleared and the Category column is hidden before
        ' binding, so rows appear as a flat list.
        If ShowGroup = False Then
            Me.GridExReports.RootTable.Groups.Clear()
            Me.GridExReports.RootTable.Columns("Category").Visible = False
        End If

        GridExReports.DataSource = odtReportsTable

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnOK.Click

        Try

            Dim SelectedRows As Integer = 0

            Dim i As Integer

            ' This count does not filter by row type, unlike the copy loop below. It only decides
            ' whether anything is ticked at all.
            For i = 0 To GridExReports.RowCount - 1
                Dim objRow As Janus.Windows.GridEX.GridEXRow = Nothing
                objRow = GridExReports.GetRow(i)
                If objRow.IsChecked Then
                    SelectedRows = SelectedRows + 1
                End If
            Next

            If SelectedRows = 0 Then
                MessageBox.Show("Please select at least one report to export.", _
                                 "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Passwords are compared after trimming, and only when protection is ticked. The
            ' trimmed first password is the one passed to the zip call.
            If chkPassWordProtectFile.CheckState = CheckState.Checked AndAlso txtPassword1.Text.Trim() <> txtPassword2.Text.Trim() Then
                MessageBox.Show("Passwords do not match!", "Password", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtPassword1.Focus()
                Exit Sub
            End If

            Dim oSfd As New SaveFileDialog
            oSfd.DefaultExt = "zip"
            oSfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            oSfd.Filter = "Zip Files|*.ZIP|All Files| *.*"
            If oSfd.ShowDialog = DialogResult.OK Then
                ' The random file name, without its extension, gives a unique subfolder under the
                ' temp path. The trailing backslash lets file names be appended directly.
                Dim sTempPath As String = Path.GetTempPath() & Utilities.Computer.JustFileNameNoExt(Path.GetRandomFileName()) & "\"
                Directory.CreateDirectory(sTempPath)
                Try
                Dim lRow As Integer
                For lRow = 0 To GridExReports.RowCount - 1
                    Dim oRow As GridEXRow = Nothing
                    oRow = GridExReports.GetRow(lRow)
                    If oRow.IsChecked = True AndAlso oRow.RowType = RowType.Record Then
                        ' The copy overwrites, so two ticked reports with the same file name end
                        ' up as one file, the later one.
                        File.Copy(oRow.DataRow.row("Location"), sTempPath & Utilities.Computer.JustFileName(oRow.DataRow.row("Location")), True)
                    End If
                Next
                ' An empty password is passed when protection is not ticked.
                Utilities.Zip.ZipUtil.ZipFiles(sTempPath, oSfd.FileName, If(chkPassWordProtectFile.CheckState = CheckState.Checked, txtPassword1.Text.Trim(), ""))
                ' Success is judged only by whether the output file exists.
                If File.Exists(oSfd.FileName) Then
                    MessageBox.Show("Export complete.                                    ", "Impact Report Designer", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    MessageBox.Show("Error creating file: " & oSfd.FileName, "Impact Report Designer", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Finally
                    ' Deleting the folder recursively removes the copied files even if zipping
                    ' threw.
                    Directory.Delete(sTempPath, True)
                End Try
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "Export:btnOK_Click")
            MessageBox.Show("Error exporting reports: " & ex.Message, "Impact Report Designer", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnCancel.Click

        ' Callers that use ShowDialog see Cancel here and OK only after a successful export.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

End Class
