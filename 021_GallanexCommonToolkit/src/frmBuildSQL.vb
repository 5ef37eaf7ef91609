' A dialog for editing a SQL query and a connection string, test-running the query, and showing
' the rows in a grid. The constructor fills in defaults, registers syntax highlighting and sets up
' line numbering, and the InitializeDocument handler sets the font and tab stops. The Test button
' sends the query through OLE DB or SqlClient, depending on the connection string's prefix, and
' binds the returned DataTable to the grid. The connection string is stored on OK, or when the
' connection form is accepted, and callers read it through GetConnectionString; GetSQLString reads
' the editor directly.
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Services
Imports DevExpress.Portable

Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Enums
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Janus.Data

Public Class frmBuildSQL


    Private HostApplication As ActApplication
    ''' <summary>
    ''' Supplies the fallback connection string through CurrentACTOLEDB2 when the caller passes an
    ''' empty one.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Holds the committed value only: it is set by OK or by an accepted connection form, so text
    ''' typed into the box stays uncommitted until OK.
    ''' </summary>
    Private ConnectionString As String = String.Empty


    Public ReadOnly Property GetConnectionString() As String
        Get
            Return ConnectionString
        End Get
    End Property
    ''' <summary>
    ''' Reads the editor's current text, so it returns the latest edits even if the dialog was
    ''' cancelled.
    ''' </summary>
    Public ReadOnly Property GetSQLString() As String
        Get
            Return SyntaxEditorControl1.Text
        End Get
    End Property

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ConnectionString As String, ByVal SQLString As String)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        txtConnectionString.Text = ConnectionString
        Me.SyntaxEditorControl1.Text = SQLString

        ' Empty arguments get defaults. If reading the host framework throws, the exception is
        ' swallowed and the SQL default is skipped as well, leaving both boxes empty.
        Try
            If (txtConnectionString.Text = String.Empty) Then
                txtConnectionString.Text = Me.HostFramework.CurrentACTOLEDB2
            End If
            If (SyntaxEditorControl1.Text = String.Empty) Then
                SyntaxEditorControl1.Text = "Select ContactID From Contact"
            End If
        Catch ex As Exception
        End Try

        Me.SyntaxEditorControl1.Options.Fields.HighlightMode = FieldsHighlightMode.Always
        Me.SyntaxEditorControl1.Options.Fields.HighlightColor = Color.Red

        Try
            ' If the highlight service cannot be registered, the error is logged and the editor
            ' still works, just without coloring.
            Me.SyntaxEditorControl1.AddService(GetType(ISyntaxHighlightService), New SyntaxHighlightService(Me.SyntaxEditorControl1))
        Catch ex As Exception
            Write(ex, "SyntaxEditorControl1.AddService")
        End Try
        SetLineNumbers()


    End Sub
    ''' <summary>
    ''' Applied twice over the same section, so the later values win: numbering ends up Continuous
    ''' with a distance of 0.1 inch, because the document unit was switched to inches first.
    ''' </summary>
    Private Sub SetLineNumbers()
        Me.SyntaxEditorControl1.Document.Unit = DevExpress.Office.DocumentUnit.Inch

        Dim s As Section = Me.SyntaxEditorControl1.Document.Sections(0)
        s.LineNumbering.CountBy = 1
        s.LineNumbering.Start = 1
        s.LineNumbering.Distance = 0.25F
        s.LineNumbering.RestartType = DevExpress.XtraRichEdit.API.Native.LineNumberingRestart.NewSection

        Me.SyntaxEditorControl1.Views.SimpleView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.DraftView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.PrintLayoutView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.SimpleView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.DraftView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.PrintLayoutView.AllowDisplayLineNumbers = True
        ' The 30-unit left padding leaves room for the line numbers in the simple and draft views.
        Me.SyntaxEditorControl1.Views.SimpleView.Padding = New PortablePadding(30, 4, 0, 0)
        Me.SyntaxEditorControl1.Views.DraftView.Padding = New PortablePadding(30, 4, 0, 0)
        Me.SyntaxEditorControl1.Document.Sections(0).LineNumbering.RestartType = DevExpress.XtraRichEdit.API.Native.LineNumberingRestart.Continuous
        Me.SyntaxEditorControl1.Document.Sections(0).LineNumbering.Start = 1
        Me.SyntaxEditorControl1.Document.Sections(0).LineNumbering.CountBy = 1
        Me.SyntaxEditorControl1.Document.Sections(0).LineNumbering.Distance = 0.1F
        ' Line numbers are drawn with the built-in "Line Number" character style, so recoloring
        ' that style recolors every number.
        Me.SyntaxEditorControl1.Document.CharacterStyles("Line Number").ForeColor = System.Drawing.Color.FromArgb(160, 160, 240)

    End Sub


    ''' <summary>
    ''' Runs when the editor initializes its document. BeginUpdate batches the changes, and the
    ''' outer Finally makes sure EndUpdate runs even if a step throws.
    ''' </summary>
    Private Sub SyntaxEditorControl1_Initialize(ByVal sender As Object, ByVal e As EventArgs) _
        Handles SyntaxEditorControl1.InitializeDocument

        Dim document As Document = Me.SyntaxEditorControl1.Document
        document.BeginUpdate()

        Try
            document.DefaultCharacterProperties.FontName = "Tahoma"
            document.DefaultCharacterProperties.FontSize = 14

            Me.SyntaxEditorControl1.Appearance.Text.Font = New System.Drawing.Font("Tahoma", 14, FontStyle.Regular, GraphicsUnit.World)

            Dim sucPage As SectionPage = document.Sections(0).Page

            ' A 100-inch page keeps long SQL lines from wrapping.
            sucPage.Width = DevExpress.Office.Utils.Units.InchesToDocumentsF(100.0F)
            Const tabStopCount As Integer = 30
            Dim tabChar As String = "    "


            document.Sections(0).LineNumbering.CountBy = 1
            document.Sections(0).LineNumbering.RestartType = LineNumberingRestart.Continuous

            ' Tab stops are multiples of the width of four spaces in the default font: if that
            ' width is w, stop i sits at i*w, so the 30 stops reach 30*w.
            Dim tabWidth As System.Drawing.SizeF = Me.SyntaxEditorControl1.MeasureSingleLineString(tabChar, document.DefaultCharacterProperties)

            ' Only the first paragraph receives these tab stops.
            Dim tabs As DevExpress.XtraRichEdit.API.Native.TabInfoCollection = document.Paragraphs(0).BeginUpdateTabs(True)
            Try
                For i As Integer = 1 To tabStopCount
                    Dim ti As DevExpress.XtraRichEdit.API.Native.TabInfo = New DevExpress.XtraRichEdit.API.Native.TabInfo()
                    ti.Position = (i * tabWidth.Width)
                    tabs.Add(ti)
                Next
            Finally
                ' EndUpdateTabs in Finally applies the collection and closes the batch even if
                ' adding a stop fails.
                document.Paragraphs(0).EndUpdateTabs(tabs)
            End Try
        Finally
            document.EndUpdate()
        End Try
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ConnectionString = txtConnectionString.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOpenConnectForm.Click

        ' Using disposes the connection form. If it is cancelled, neither the field nor the
        ' textbox changes.
        Using connectForm As MSSQLConnectionForm = New MSSQLConnectionForm
            If connectForm.ShowDialog() = DialogResult.OK Then
                ConnectionString = connectForm.ConnectionString
                txtConnectionString.Text = ConnectionString

            End If
        End Using

    End Sub


    Private Sub uiBtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTest.Click
        Try

            Dim tableData As DataTable = Nothing
            ' Case-insensitive prefix test. For example, "provider=ActOleDb;..." takes the OLE DB
            ' path with table name ACTDATA, while "Data Source=..." goes to SqlClient as SQLDATA.
            If (txtConnectionString.Text.ToUpper().StartsWith("PROVIDER=ACTOLEDB")) Then
                tableData = GetDataSQLACT(txtConnectionString.Text, SyntaxEditorControl1.Text, "ACTDATA")
            Else
                tableData = GetDataSQLExternal(txtConnectionString.Text, SyntaxEditorControl1.Text, "SQLDATA")
            End If

            ' The grid is unbound and rebuilt empty, and then the UI thread processes pending
            ' messages and pauses one second before the new data is bound.
            GridEXResultsQuery.DataSource = Nothing
            GridEXResultsQuery.RetrieveStructure()
            Application.DoEvents()
            Threading.Thread.Sleep(1000)
            Cursor.Current = Cursors.WaitCursor

            GridEXResultsQuery.DataSource = tableData
            ' Clearing RootTable makes RetrieveStructure build the columns from the new table
            ' instead of keeping the previous layout.
            GridEXResultsQuery.RootTable = Nothing
            GridEXResultsQuery.RetrieveStructure()
            For Each tableColumn As GridEXColumn In GridEXResultsQuery.RootTable.Columns

                If (tableColumn.ColumnType = ColumnType.Image) Then
                    tableColumn.BoundImageSize = New System.Drawing.Size(18, 18)
                End If
                If (tableColumn.DataTypeCode = TypeCode.DateTime) Then
                    ' "G" shows date columns as general date plus long time.
                    tableColumn.FormatString = "G"

                End If
            Next


            ' Only the first child table, if any, gets image sizing.
            If (GridEXResultsQuery.RootTable.ChildTables.Count <> 0) Then
                For Each tableColumn As GridEXColumn In GridEXResultsQuery.RootTable.ChildTables(0).Columns

                    If (tableColumn.ColumnType = ColumnType.Image) Then
                        tableColumn.BoundImageSize = New System.Drawing.Size(18, 18)
                    End If

                Next


            End If
            ' Columns are first sized to their content, then any width above 150 is capped: 320
            ' becomes 150, while 90 stays 90.
            GridEXResultsQuery.ColumnAutoResize = False
            GridEXResultsQuery.AutoSizeColumns()

            For Each tableColumn As GridEXColumn In GridEXResultsQuery.RootTable.Columns

                If (tableColumn.Width > 150) Then
                    tableColumn.Width = 150
                End If

            Next

        Catch ex As System.Exception
            ' An error from either data path or from grid setup is shown here. The grid keeps
            ' whatever state it reached.
            System.Windows.Forms.MessageBox.Show(ex.Message, "uiBtnTest", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub




    ''' <summary>
    ''' The query text has bracketed identifiers converted before it runs, and the adapter fills a
    ''' new table named after TableName.
    ''' </summary>
    Private Function GetDataSQLACT(ByVal ConnectionString As String, ByVal SQLString As String, ByVal TableName As String) As DataTable

        Dim dtReturn As DataTable = New DataTable(TableName)
        Dim Conn As System.Data.OleDb.OleDbConnection = Nothing

        Try
            Conn = New System.Data.OleDb.OleDbConnection(ConnectionString)

            ' Brackets become double quotes, so [Contact Name] reaches OLE DB as "Contact Name";
            ' brackets inside single-quoted string literals are kept.
            SQLString = Global.Gallanex.Common.Data.SQL.QuoteBracketIdentifiers(SQLString)


            ' The command runs on the given connection string; the adapter opens and closes
            ' that connection during Fill.
            Dim cmd As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(SQLString, Conn)
            ' Ten minutes (600 seconds), which allows slow queries on large databases to finish.
            cmd.CommandTimeout = 600
            Using dadap As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter(cmd)
                dadap.Fill(dtReturn)

                Return dtReturn
            End Using
        Catch ex As Exception
            Dim Entry As String = "getSQLDataTable"
            ' The error is logged before it is rethrown, so the Test handler still shows it.
            Write(ex, Entry)


            Throw ex

        Finally

        End Try

    End Function
    ''' <summary>
    ''' Runs the query unchanged through SqlClient. The connection is opened explicitly and is
    ''' closed both in Finally and by Using. No timeout is set here, so the command keeps its
    ''' default.
    ''' </summary>
    Private Function GetDataSQLExternal(ByVal ConnectionString As String, ByVal SQLString As String, ByVal TableName As String) As DataTable

        Dim dtReturn As DataTable = New DataTable(TableName)


        Try

            Using MySQLConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(ConnectionString)
                MySQLConnection.Open()
                ConnectionString = ConnectionString

                Dim oCmd As SqlClient.SqlCommand = MySQLConnection.CreateCommand
                oCmd.CommandText = SQLString
                Dim da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(oCmd)

                Try

                    da.Fill(dtReturn)

                Catch ex As Exception

                    Throw ex
                Finally

                    MySQLConnection.Close()
                End Try

            End Using
        Catch ex As Exception
            Throw ex

        End Try

        ' Reached only when Fill succeeds. Any failure has already been rethrown to the caller.
        Return dtReturn
    End Function

End Class
