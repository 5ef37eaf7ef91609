' Displays a DataSet or DataTable in a Janus GridEX grid and exports it to an Excel file. The
' constructor binds the data, builds columns from its schema, sizes image columns and expands
' everything. The export handler confirms large exports, writes every row through GridEXExporter,
' offers to open the file, and logs any failure.
Imports System.EventArgs
Imports System.IO
Imports System.Windows.Forms

Imports Janus.Windows.GridEX.Export
Imports Gallanex.Common.Utilities

Public Class frmRawDataGrid


    Public Sub New(ByVal ds As DataSet, ByVal dt As DataTable)
        InitializeComponent()

        ' A non-null DataSet wins, so dt is ignored whenever ds is given.
        If ds IsNot Nothing Then
            GridEX1.DataSource = ds
        Else
            GridEX1.DataSource = dt
        End If
        GridEX1.BindingContext = New BindingContext

        ' Builds the root and child table columns from the source's schema; the loops below depend
        ' on them.
        GridEX1.RetrieveStructure()

        For Each Col As Janus.Windows.GridEX.GridEXColumn In GridEX1.RootTable.Columns
            If Col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                Col.BoundImageSize = New Drawing.Size(18, 18)
            End If
        Next

        ' Count is used as a Boolean, so any nonzero count enters; only the first child table's
        ' image columns get resized.
        If GridEX1.RootTable.ChildTables.Count Then
            For Each Col As Janus.Windows.GridEX.GridEXColumn In GridEX1.RootTable.ChildTables(0).Columns
                If Col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                    Col.BoundImageSize = New Drawing.Size(18, 18)
                End If
            Next
        End If

        GridEX1.ExpandGroups()
        GridEX1.ExpandRecords()

    End Sub

    Private Sub uiBtnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnExport.Click
        Try
            ' Check Data Size 1k
            If GridEX1.RowCount > 1000 Then
                ' The default button is No, so pressing Enter cancels; under the n0 format, 1500
                ' rows reads as 1,500 in an English culture.
                If MessageBox.Show("Do you want to export " & GridEX1.RowCount.ToString("n0") & " records?" & vbCr & vbCr & _
                                        "This may take a minute or two to export.", "Impact Report Designer", _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2 _
                                       ) = Windows.Forms.DialogResult.No Then
                    Return
                End If
            End If

            ' Create an instance of the SaveFileDialog class.
            Dim saveFileDialog1 As New SaveFileDialog()
            ' Set the file extension for the exported file.
            saveFileDialog1.Filter = "Excel (*.xls)|*.xls"
            saveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            ' Set the index of the default file type.
            saveFileDialog1.FilterIndex = 1
            ' Restores the process's current directory after the dialog closes, so browsing does
            ' not shift relative paths.
            saveFileDialog1.RestoreDirectory = True
            ' If user clicks the OK button, you export
            ' the GridEX to a file.
            If saveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Create a new Exporter of the GridEX type.
                Dim exporter As New Janus.Windows.GridEX.Export.GridEXExporter()
                ' Set the GridEX object to be exported.
                exporter.GridEX = Me.GridEX1
                ' With IncludeCollapsedRows and IncludeChildTables also set, every record at every
                ' level is written, not just the expanded ones.
                exporter.ExportMode = Janus.Windows.GridEX.ExportMode.AllRows

                exporter.IncludeChildTables = True
                exporter.IncludeCollapsedRows = True
                exporter.IncludeExcelProcessingInstruction = True
                exporter.IncludeFormatStyle = True
                exporter.IncludeHeaders = True

                ' FileMode.Create overwrites any existing file; the Using block closes the stream
                ' before the file is checked and opened.
                Using stream As New FileStream(saveFileDialog1.FileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                ' Export the GridEX to a stream.
                exporter.Export(stream)
                End Using

                If File.Exists(saveFileDialog1.FileName) Then
                    If MessageBox.Show("Open the file now?                         ", "Impact Report Designer", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Diagnostics.Process.Start(saveFileDialog1.FileName)
                    End If
                End If
            Else
                Return
            End If
        Catch ex As Exception
            ' Errors are logged, and the user is told the export failed.
            LogError.Write(ex, "uiBtnExport_Click")
            ' Reached by failures in the dialog, the export, the file write or launching the file
            ' alike.
            MessageBox.Show("The export could not be completed." & ControlChars.Cr & ControlChars.Cr & ex.Message, "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
