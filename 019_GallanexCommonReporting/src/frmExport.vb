' Lets the user tick reports in a grid and pack their files into one zip archive, which can be
' password protected. The constructor binds the table to the grid and can flatten it. The OK
' handler first checks that at least one row is ticked and that the passwords match. It then asks
' for a target path, copies each ticked record's file into a fresh temp folder and zips that
' folder. The temp folder is deleted afterwards, and the dialog returns OK only when the archive
' exists.
Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities

Public Class frmExport

    Sub New(ByVal odtReportsTable As DataTable, ByVal ShowGroup As Boolean)
        MyBase.New()
        InitializeComponent()

        ' Without grouping, the groups are cleared and the Category column is hidden, which shows
        ' the reports as a flat list.
        If ShowGroup = False Then
            GridExReports.RootTable.Groups.Clear()
            GridExReports.RootTable.Columns.Item("Category").Visible = False
        End If


        GridExReports.DataSource = odtReportsTable
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim i As Integer
            Dim count As Integer = 0
            ' This first pass only counts ticked rows, so when none are ticked no save dialog
            ' appears and no files are touched.
            For i = 0 To GridExReports.RowCount - 1
                Dim objRow As Janus.Windows.GridEX.GridEXRow = Nothing
                objRow = GridExReports.GetRow(i)
                If objRow.IsChecked = True Then
                    count += 1
                End If
            Next

            If count = 0 Then
                MessageBox.Show("Please select at least one report to export.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            If chkPassWordProtectFile.CheckState = CheckState.Checked Then
                ' Both boxes are compared after Trim, and the trimmed first box is what reaches
                ' the zip call, so surrounding spaces never become part of the password.
                If txtPassword1.Text.Trim <> txtPassword2.Text.Trim Then
                    MessageBox.Show("Passwords do not match!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtPassword1.Focus()
                    Return
                End If
            End If

            Dim objSaveDialog As New SaveFileDialog
            objSaveDialog.DefaultExt = "zip"
            objSaveDialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            objSaveDialog.Filter = "Zip Files|*.ZIP|All Files| *.*"

            If objSaveDialog.ShowDialog() = DialogResult.OK Then
                ' The folder name is a random file name with its extension removed, placed under
                ' the system temp path. The trailing backslash lets file names be appended
                ' directly.
                Dim TempExportDirectory As String = IO.Path.GetTempPath & Computer.JustFileNameNoExt(IO.Path.GetRandomFileName) & "\"
                IO.Directory.CreateDirectory(TempExportDirectory)
                Try

                For i = 0 To GridExReports.RowCount - 1
                    Dim objRow As Janus.Windows.GridEX.GridEXRow = Nothing
                    objRow = GridExReports.GetRow(i)
                    If objRow.IsChecked = True Then
                        ' Only Record rows have a DataRow with a Location, so ticked non-record
                        ' rows are skipped.
                        If objRow.RowType = Janus.Windows.GridEX.RowType.Record Then

                            ' Files keep only their own names and overwrite is on, so two reports
                            ' whose Location ends in the same file name leave just the later copy.
                            IO.File.Copy(objRow.DataRow.row("Location"), _
                                         TempExportDirectory & Computer.JustFileName(objRow.DataRow.row("Location")), True)
                        End If
                    End If
                Next

                Zip.ZipUtil.ZipFiles(TempExportDirectory, objSaveDialog.FileName, If(chkPassWordProtectFile.CheckState = CheckState.Checked, txtPassword1.Text.Trim, ""))

                ' Success is judged only by the archive existing at the chosen path after zipping.
                If IO.File.Exists(objSaveDialog.FileName) = True Then
                    MessageBox.Show("Export complete.                                    ", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    MessageBox.Show("Error creating file: " & objSaveDialog.FileName, "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                Finally
                    ' Runs whether zipping succeeded or threw, removing the temp folder and all
                    ' its copies.
                    IO.Directory.Delete(TempExportDirectory, True)
                End Try

            End If

        Catch ex As Exception
            ' Failures are logged and shown, and the dialog stays open.
            LogError.Write(ex, "Export:btnOK_Click")
            MessageBox.Show("Error exporting reports: " & ex.Message, "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
