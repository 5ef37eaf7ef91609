' Shows a DataSet, or a DataTable when no DataSet is given, in a GridEX grid and lets the user
' export it to an .xls file. The constructor binds the data, builds the columns from it, shrinks
' image columns in the root and first child table to 18x18, then expands every group and record.
' The export handler asks for confirmation above 1000 rows, writes every row, including child
' tables and collapsed rows, to the chosen file, and offers to open it.
Imports System.Windows.Forms
Imports System.IO
Imports Gallanex.Common.Utilities


Public Class frmRawDataGrid

    Public Sub New(ByVal ds As DataSet, ByVal dt As DataTable)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If ds Is Nothing = False Then
            Me.GridEX1.DataSource = ds
        Else
            Me.GridEX1.DataSource = dt
        End If

        ' A new BindingContext gives the grid its own currency managers, independent of the
        ' form's.
        Me.GridEX1.BindingContext = New BindingContext()


        ' Columns exist only after this call, so it must come after binding and before the
        ' image-size loops.
        Me.GridEX1.RetrieveStructure(True)

        For Each col As Janus.Windows.GridEX.GridEXColumn In Me.GridEX1.RootTable.Columns
            If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                col.BoundImageSize = New System.Drawing.Size(18, 18)
            End If
        Next

        ' Only the first child table is adjusted; any further child tables keep their default
        ' image size.
        If Me.GridEX1.RootTable.ChildTables.Count <> 0 Then
            For Each col As Janus.Windows.GridEX.GridEXColumn In Me.GridEX1.RootTable.ChildTables(0).Columns
                If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                    col.BoundImageSize = New System.Drawing.Size(18, 18)
                End If
            Next
        End If

        Me.GridEX1.ExpandGroups()
        Me.GridEX1.ExpandRecords()
    End Sub

    Private Sub uiBtnExport_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnExport.Click
        Try
            ' For 1500 rows the prompt reads "1,500 records" through the "n0" format; Button2
            ' makes No the default, so Enter cancels.
            If Me.GridEX1.RowCount > 1000 Then
                Dim dgr As DialogResult = MessageBox.Show("Do you want to export " & Me.GridEX1.RowCount.ToString("n0") & " records?" & ControlChars.Cr & ControlChars.Cr & "This may take a minute or two to export.", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.ServiceNotification)
                If dgr = DialogResult.No Then Exit Sub
            End If

            Dim sfd As SaveFileDialog = New SaveFileDialog()
            sfd.Filter = "Excel (*.xls)|*.xls"
            sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            sfd.FilterIndex = 1
            sfd.RestoreDirectory = True

            If sfd.ShowDialog() = DialogResult.OK Then
                Dim exporter As New Janus.Windows.GridEX.Export.GridEXExporter()
                exporter.GridEX = Me.GridEX1
                exporter.ExportMode = Janus.Windows.GridEX.ExportMode.AllRows
                exporter.IncludeChildTables = True
                exporter.IncludeCollapsedRows = True
                exporter.IncludeExcelProcessingInstruction = True
                exporter.IncludeFormatStyle = True
                exporter.IncludeHeaders = True

                ' FileMode.Create overwrites an existing file, and Using closes the stream before
                ' the file is checked and opened.
                Using stream As New FileStream(sfd.FileName, System.IO.FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                    exporter.Export(stream)
                End Using

                If File.Exists(sfd.FileName) Then
                    Dim dr = MessageBox.Show("Open the file now?                         ", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                    If dr = DialogResult.Yes Then
                        ' Opens the file with whatever application the shell associates with .xls.
                        System.Diagnostics.Process.Start(sfd.FileName)
                    End If
                End If
            Else
                Exit Sub
            End If

        Catch ex As Exception
            ' Failures are logged here and not rethrown; the user is told the export failed.
            LogError.Write(ex, "uiBtnExport_Click")
            MessageBox.Show("The export could not be completed." & ControlChars.Cr & ControlChars.Cr & ex.Message, "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
