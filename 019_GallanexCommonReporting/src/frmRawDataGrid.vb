' Shows a DataSet or DataTable in a Janus GridEX grid and lets the user export every row to an
' Excel file. The constructor binds the data, builds the grid's columns, shrinks bound image
' columns and expands all groups and records. The export button handler asks for confirmation
' above 1000 rows, writes the file through a GridEXExporter, then offers to open it.
Imports System.Data
Imports Janus.Windows.GridEX.Export
Imports System.IO
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms

Public Class frmRawDataGrid

#Region "Constructor"
    Public Sub New(ByVal ds As DataSet, ByVal dt As DataTable)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not ds Is Nothing Then
            ' The DataSet wins when both are given; dt is used only when ds is Nothing.
            Me.GridEX1.DataSource = ds
        Else
            Me.GridEX1.DataSource = dt
        End If


        Me.GridEX1.BindingContext = New BindingContext()

        ' The columns are created from the bound data here, so the image-size loops below must run
        ' after this call.
        Me.GridEX1.RetrieveStructure()

        For Each col As Janus.Windows.GridEX.GridEXColumn In Me.GridEX1.RootTable.Columns
            If col.ColumnType = Janus.Windows.GridEX.ColumnType.BoundImage Then
                col.BoundImageSize = New System.Drawing.Size(18, 18)
            End If
        Next

        ' Only the first child table is adjusted; any further child tables keep their default
        ' image size.
        If Me.GridEX1.RootTable.ChildTables.Count <> 0 Then
            For Each col As Janus.Windows.GridEX.GridEXColumn In Me.GridEX1.RootTable.ChildTables(0).Columns
                If col.ColumnType = Janus.Windows.GridEX.ColumnType.BoundImage Then
                    col.BoundImageSize = New System.Drawing.Size(18, 18)
                End If
            Next
        End If


        Me.GridEX1.ExpandGroups()
        Me.GridEX1.ExpandRecords()
    End Sub
#End Region

#Region "Events"
    Private Sub uiBtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExport.Click

        Try

            ' Above 1000 rows the user must confirm, and No is the default button, so pressing
            ' Enter cancels; 1500 rows shows as "1,500" through the "n0" format.
            If Me.GridEX1.RowCount > 1000 Then
                If MessageBox.Show("Do you want to export " + Me.GridEX1.RowCount.ToString("n0") + " records?" + ControlChars.Cr + ControlChars.Cr + _
                    "This may take a minute or two to export.", "Impact Report Designer", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            Dim SFD As New SaveFileDialog
            SFD.Filter = "Excel (*.xls)|*.xls"
            SFD.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            SFD.FilterIndex = 1
            SFD.RestoreDirectory = True


            If SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim GridEXExporter1 As New GridEXExporter

                GridEXExporter1.GridEX = Me.GridEX1
                ' All rows, child tables and collapsed rows are written, so the export does not
                ' depend on what is expanded on screen.
                GridEXExporter1.ExportMode = Janus.Windows.GridEX.ExportMode.AllRows
                GridEXExporter1.IncludeChildTables = True
                GridEXExporter1.IncludeCollapsedRows = True
                GridEXExporter1.IncludeExcelProcessingInstruction = True
                GridEXExporter1.IncludeFormatStyle = True
                GridEXExporter1.IncludeHeaders = True

                ' FileMode.Create replaces an existing file, and the Using block closes the stream
                ' before the file is checked and opened.
                Using outputStream As New FileStream(SFD.FileName, _
                                                   FileMode.Create, _
                                                   FileAccess.ReadWrite, FileShare.ReadWrite)

                GridEXExporter1.Export(outputStream)
                End Using


                If File.Exists(SFD.FileName) Then
                    If MessageBox.Show("Open the file now?                         ", "Impact Report Designer", _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ' The file opens in whatever program the system associates with .xls.
                        System.Diagnostics.Process.Start(SFD.FileName)
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any failure is only logged; the user sees no message.
            LogError.Write(ex, "uiBtnExport_Click")
        End Try

    End Sub
#End Region

End Class
