' Implements a diagnostics form that checks whether the host's OLE DB connection can reach the
' current database and read each entity table. Load builds a one-table DataSet whose rows name the
' checks, binds it to the grid and arms a timer, whose first tick calls runDiagnostics; the Run
' button calls it again. runDiagnostics walks the grid rows in order and dispatches on the
' upper-cased row name to TestConnection, TestSQLStatement or TestSQLSelect, which write text,
' image and ResultsCode into the row and pass error text back through the shared DiagResultString
' field. FormattingRow picks icons from the row name and ResultsCode. A diagnostics level, read at
' construction from two marker files in the documents folder, decides which marker file is
' recreated on Close, and a failed run can create the display marker and rerun.
Imports System.IO
Imports Gallanex.Common.Utilities

Public Class frmSQLOLEDBDiag
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostFramework As Act.Framework.ActFramework
    Private gridDataSource As System.Data.DataSet
    Private Preferences As Classes.Preferences_Impact
    Private DiagResult As Boolean = False
    ''' <summary>
    ''' Shared result text: TestConnection, getSQLGuids and getSQLDataSet write it, and the caller
    ''' copies it into the row's Results cell; runDiagnostics clears it before each row so a stale
    ''' message from an earlier row is not shown.
    ''' </summary>
    Private DiagResultString As String = String.Empty
    ''' <summary>
    ''' Cache of toolkit row images keyed by full file path, so each .jpg is read once however often
    ''' the grid reformats its row; the form owns these bitmaps and disposes them in the Disposed
    ''' handler.
    ''' </summary>
    Private ToolkitImages As New Dictionary(Of String, System.Drawing.Bitmap)

    Friend Property sLogErrorFileNameAndPath As String = String.Empty
    Friend Property sDisplayErrorFileNameAndPath As String = String.Empty
    ''' <summary>
    ''' 1 when neither marker file exists, 2 when only the log marker exists, 3 whenever the display
    ''' marker exists; it is set once in the constructor and only read again in uiBtnClose_Click.
    ''' </summary>
    Private _CurrentDiagnosticsLevel As Int32 = 1

#Region " Enums "
    ''' <summary>
    ''' Stored as Int32 in the ResultsCode column; FormattingRow and runDiagnostics compare that
    ''' column against these values to choose the Results image.
    ''' </summary>
    Private Enum ResultCode
        None = 0
        Passed = 1
        Failed = -1
    End Enum
#End Region

#Region "Properties"
    ''' <summary>
    ''' An empty value means no "SQL Statement" row is added in Load and the Show SQL button saves
    ''' an empty file.
    ''' </summary>
    Friend Property CurrentSelectStatment As String = String.Empty
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Stores the host objects and works out the diagnostics level before Load runs, so the level
    ''' reflects the marker files as they were when the form was created.
    ''' </summary>
    Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Classes.Preferences_Impact, ByVal CurrentSelectStatment As String)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.CurrentSelectStatment = CurrentSelectStatment

        ' Both marker paths sit in one folder under My Documents; only the existence of these
        ' files matters here, and their contents are never read.
        Me.sLogErrorFileNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\LogErrors.txt"
        Me.sDisplayErrorFileNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\DisplayErrors.txt"

        ' Setup the diagnostics level the 2nd time round
        If File.Exists(sLogErrorFileNameAndPath) Then _CurrentDiagnosticsLevel = 2
        ' Checked after the log marker, so when both files exist the level ends at 3, not 2.
        If File.Exists(sDisplayErrorFileNameAndPath) Then _CurrentDiagnosticsLevel = 3
    End Sub
#End Region

#Region " Events "
    ''' <summary>
    ''' Builds the check list before the grid is bound; the row order set here is the order
    ''' runDiagnostics runs the checks in.
    ''' </summary>
    Private Sub frmSQLDiag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = Me.HostFramework.CurrentDatabase & " OLEDB reader diagnostics."

        gridDataSource = New System.Data.DataSet

        '============================================
        ' Setup data source
        '============================================
        Dim CustomEnity As Act.Framework.CustomEntities.CustomEntityDescriptor
        ' Connection holds the display name and is also the key that FormattingRow and
        ' runDiagnostics switch on; ResultsCode holds a ResultCode value, starting at 0 (None)
        ' with "..." as placeholder text.
        Dim Tbl As New System.Data.DataTable("Connections")
        Tbl.Columns.Add("Connection", GetType(String))
        Tbl.Columns.Add("Results", GetType(String))
        Tbl.Columns.Add("ResultsCode", GetType(Int32))

        gridDataSource.Tables.Add(Tbl)
        ' The database row's name is built from CurrentDatabase plus " DB", the same expression
        ' the Case branches in FormattingRow and runDiagnostics build to recognise it.
        Tbl.Rows.Add(Me.HostFramework.CurrentDatabase & " DB", "...", 0)

        ' Added only when a statement was passed in, so runDiagnostics never meets this row with
        ' an empty statement.
        If Not CurrentSelectStatment = String.Empty Then Tbl.Rows.Add("SQL Statement", "...", 0)

        Tbl.Rows.Add("Contacts", "...", 0)
        Tbl.Rows.Add("Companies", "...", 0)
        Tbl.Rows.Add("Groups", "...", 0)
        Tbl.Rows.Add("Opportunities", "...", 0)
        Tbl.Rows.Add("Activities", "...", 0)
        Tbl.Rows.Add("Histories", "...", 0)


        ' Each custom sub-entity gets a row named in proper case; upper-cased, that name later
        ' becomes both the toolkit image file name and the table name queried by TestSQLSelect.
        For Each CustomEnity In Me.HostFramework.CustomEntities.GetCustomSubEntities
            Tbl.Rows.Add(Gallanex.Common.Utilities.Strings.ProperCase(CustomEnity.Name), "...", 0)
        Next

        Me.txtSQLString.Text = Me.HostFramework.CurrentACTOLEDB2

        ' The timer starts the first run from its Tick, which fires only once the message loop is
        ' processing, so the form appears before the blocking checks begin.
        Me.GridEXViews.SetDataBinding(Me.gridDataSource, "Connections")
        Me.GridEXViews.SelectedItems.Clear()

        tmrAutoStart.Enabled = True
    End Sub


    Private Sub tmrAutoStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAutoStart.Tick
        ' Disabled first so the timer fires only once; later runs come from the Run button or from
        ' the rerun inside runDiagnostics.
        Me.tmrAutoStart.Enabled = False
        runDiagnostics()
    End Sub

    ''' <summary>
    ''' Releases the cached toolkit bitmaps; the grid may still hold references to them, so this
    ''' runs only as the form goes away.
    ''' </summary>
    Private Sub frmSQLOLEDBDiag_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        For Each CachedImage As System.Drawing.Bitmap In ToolkitImages.Values
            CachedImage.Dispose()
        Next
        ToolkitImages.Clear()
    End Sub

    Private Sub GridEXViews_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXViews.FormattingRow
        '==============================================================
        'Set Images for gridsubtotals
        '==============================================================
        Select Case e.Row.DataRow.row("Connection").ToString.ToUpper

            ' Cases are tried top to bottom, so a custom entity whose upper-cased name equals one
            ' of the fixed names below takes that fixed icon instead of a toolkit image.
            Case "SQL Statement".ToUpper
                e.Row.Cells("Connection").Image = Me.ImageList1.Images.Item("Diag_SQLStatment.bmp")

            Case "CONTACTS"
                e.Row.Cells("Connection").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.IContactListView.ico").ToBitmap
            Case "COMPANIES"
                e.Row.Cells("Connection").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.ICompanyListView.ico").ToBitmap
            Case "GROUPS"
                e.Row.Cells("Connection").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.IGroupListView.ico").ToBitmap
            Case "OPPORTUNITIES"
                e.Row.Cells("Connection").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.IOpportunityView.ico").ToBitmap
            Case "ACTIVITIES"
                e.Row.Cells("Connection").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.ITaskView.ico").ToBitmap
            Case "HISTORIES"
                e.Row.Cells("Connection").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.Shared.Images.record_history.ico").ToBitmap
            ' Matches the database row added in Load, e.g. a database "Sales" gives the key "SALES
            ' DB".
            Case Me.HostFramework.CurrentDatabase.ToUpper & " DB"
                e.Row.Cells("Connection").Image = Me.ImageList1.Images.Item("Diag_SQL.bmp")
            Case Else
                Dim ToolKitName As String
                ' The upper-cased name is used as the toolkit image file name, e.g. "PROJECTS.jpg"
                ' under the workgroup's Gallanex\Toolkit folder. List.bmp is used when that file
                ' does not exist.
                ToolKitName = CType(e.Row.DataRow.row("Connection").ToUpper, String)
                Dim IconImage As System.Drawing.Bitmap = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("List.bmp")
                Dim DefaultImageName As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & ToolKitName & ".jpg"
                If File.Exists(DefaultImageName) Then
                    ' Copying into a new Bitmap lets the Using block dispose the file-backed
                    ' image, so the .jpg on disk is not held open while the copy stays cached.
                    If Not ToolkitImages.ContainsKey(DefaultImageName) Then
                        Using FileImage As New Bitmap(DefaultImageName)
                            ToolkitImages.Add(DefaultImageName, New Bitmap(FileImage))
                        End Using
                    End If
                    IconImage = ToolkitImages(DefaultImageName)
                End If
                e.Row.Cells("Connection").Image = IconImage
        End Select

        ' Any value outside the three ResultCode members leaves the Results image as it was.
        Select Case e.Row.Cells("ResultsCode").Value
            Case ResultCode.None
                e.Row.Cells("Results").Image = Nothing
            Case ResultCode.Passed
                e.Row.Cells("Results").Image = Me.ImageList1.Images("Diag_CheckeredFlag.bmp")
            Case ResultCode.Failed
                e.Row.Cells("Results").Image = Me.ImageList1.Images("Diag_Failed.png")
        End Select


    End Sub

#Region " Button Events "
    Private Sub uiBtnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRun.Click
        runDiagnostics()
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        ' The folder is created first because File.Delete throws when the directory is missing,
        ' although it does nothing when only the file is missing.
        Directory.CreateDirectory(Path.GetDirectoryName(sLogErrorFileNameAndPath))
        IO.File.Delete(sLogErrorFileNameAndPath)
        IO.File.Delete(sDisplayErrorFileNameAndPath)

        ' Both markers were deleted above, so only the marker matching the level read at
        ' construction is recreated; a display marker written during this session by
        ' runDiagnostics is kept only when that level was already 3.
        If _CurrentDiagnosticsLevel = 2 Then
            Dim newFile As New StreamWriter(sLogErrorFileNameAndPath)
            newFile.WriteLine("Gallanex Computing Error Log File")
            newFile.Close()
        End If

        If _CurrentDiagnosticsLevel = 3 Then
            Dim newFile As New StreamWriter(sDisplayErrorFileNameAndPath)
            newFile.WriteLine("Gallanex Computing Error Log File")
            newFile.Close()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tries two fixed install paths in turn; each path that exists starts its own process, so two
    ''' copies can launch, and the message appears only when neither exists.
    ''' </summary>
    Private Sub uiBtnRunACTDiag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRunACTDiag.Click
        Dim ActDiagFileName As String = String.Empty
        Dim folderFound As Boolean = False
        '******************************************************
        'Go looking for ACTDiag.exe in find defined locations
        '******************************************************
        ActDiagFileName = "C:\Program Files\ACT\Act for Web\ACTDiag.exe"
        If IO.File.Exists(ActDiagFileName) Then
            folderFound = True
            Process.Start(ActDiagFileName)
        End If

        ActDiagFileName = "C:\Program Files\ACT\Act for Windows\ACTDiag.exe"
        If IO.File.Exists(ActDiagFileName) Then
            folderFound = True
            Process.Start(ActDiagFileName)
        End If

        If Not folderFound Then
            MessageBox.Show("Could not find the ACTDiag.exe file. Please locate it manually and launch.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub uiBtnShowSQLStatment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnShowSQLStatment.Click
        Try
            Dim FileAttachment As String
            ' A fixed temp file name is reused, so the old copy is deleted first and the shell
            ' then opens the freshly written file with its default text handler.
            FileAttachment = IO.Path.GetTempPath & "ACTSQLStatement.txt"
            If File.Exists(FileAttachment) Then System.IO.File.Delete(FileAttachment)
            Gallanex.Common.Utilities.Computer.SaveTextToFile(CurrentSelectStatment, FileAttachment)
            System.Diagnostics.Process.Start(FileAttachment)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "uiBtnShowSQLStatment_Click")
        End Try
    End Sub

    Private Sub uiBtnRunConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDataLink.Click
        Try

            Dim fileAttachment As String
            ' CreateUDL writes the host's connection string to a .udl file, and starting that file
            ' through the shell opens whatever handler Windows has for that extension.
            fileAttachment = IO.Path.GetTempPath & "ACTOLEDB.UDL"

            If File.Exists(fileAttachment) Then System.IO.File.Delete(fileAttachment)
            CreateUDL(fileAttachment, Me.HostFramework.CurrentACTOLEDB2)
            System.Diagnostics.Process.Start(fileAttachment)

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "ACTOLEDB", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "uiBtntestOLE_Click")
        End Try
    End Sub
#End Region

#End Region

#Region " Private Run Method & Functions "
    ''' <summary>
    ''' Runs every check in grid order on the UI thread; the buttons and grid are disabled meanwhile
    ''' so a second run cannot start, and the Finally block always re-enables the Run and Close
    ''' buttons.
    ''' </summary>
    Private Sub runDiagnostics()
        Dim GridExRow As Janus.Windows.GridEX.GridEXRow
        Dim ErrorCount As Integer

        Try
            Cursor.Current = Cursors.WaitCursor
            Me.uiBtnRun.Enabled = False
            Me.uiBtnClose.Enabled = False
            Me.GridEXViews.Enabled = False
            Me.UsrPanelUrlGallanex1.Visible = False

            '=========================================
            'Clear the results Column
            '=========================================
            For v As Integer = 0 To Me.GridEXViews.RowCount - 1
                ' First pass resets every row to None with no image, so icons from a previous run
                ' do not remain while later rows are still waiting.
                GridExRow = Me.GridEXViews.GetRow(v)
                GridExRow.BeginEdit()
                GridExRow.Cells.Item("resultsCode").Value = ResultCode.None
                GridExRow.Cells.Item("results").Image = Nothing
                GridExRow.EndEdit()
            Next

            ErrorCount = 0

            '=========================================
            'Run the test !
            '=========================================
            For i As Integer = 0 To Me.GridEXViews.RowCount - 1
                GridExRow = Me.GridEXViews.GetRow(i)
                GridExRow.BeginEdit()
                ' Moving the current row highlights the check in progress, and EnsureVisible
                ' scrolls it into view before DoEvents lets the grid repaint.
                Me.GridEXViews.Row = i

                DiagResult = False
                DiagResultString = String.Empty
                GridExRow.Cells.Item("results").Image = Me.ImageList1.Images.Item("Diag_FlagGreen.bmp")
                GridExRow.Cells.Item("results").Text = "Running..."
                GridExRow.Cells.Item("resultsCode").Value = ResultCode.None
                Me.GridEXViews.EnsureVisible(i)

                ' Pumps pending messages so the "Running..." text and green flag appear before the
                ' synchronous query blocks the thread.
                Application.DoEvents()

                Select Case GridExRow.DataRow.row("Connection").ToUpper

                    Case "SQL STATEMENT"
                        If (Not Me.CurrentSelectStatment = String.Empty) Then
                            If (Not TestSQLStatement(GridExRow, Me.CurrentSelectStatment)) Then ErrorCount += 1
                        End If


                    Case "CONTACTS"
                        If (Not TestSQLSelect(GridExRow, "CONTACT")) Then ErrorCount += 1

                    Case "COMPANIES"
                        If (Not TestSQLSelect(GridExRow, "COMPANY")) Then ErrorCount += 1

                    Case "GROUPS"
                        If (Not TestSQLSelect(GridExRow, "GROUP")) Then ErrorCount += 1

                    Case "OPPORTUNITIES"
                        If (Not TestSQLSelect(GridExRow, "OPPORTUNITY")) Then ErrorCount += 1

                    Case "ACTIVITIES"
                        If (Not TestSQLSelect(GridExRow, "ACTIVITY")) Then ErrorCount += 1

                    Case "HISTORIES"
                        If (Not TestSQLSelect(GridExRow, "HISTORY")) Then ErrorCount += 1

                    ' The database row is handled inline rather than through a Test function; its
                    ' pass or fail sets the row's image and code, but it is not added to
                    ' ErrorCount.
                    Case Me.HostFramework.CurrentDatabase.ToUpper & " DB"
                        DiagResult = TestConnection(Me.HostFramework.CurrentACTOLEDB2)
                        GridExRow.Cells.Item("results").Value = DiagResultString
                        If (DiagResult) Then
                            GridExRow.Cells.Item("results").Image = Me.ImageList1.Images.Item("Diag_CheckeredFlag.bmp")
                            GridExRow.Cells.Item("resultsCode").Value = ResultCode.Passed
                        Else
                            GridExRow.Cells.Item("results").Image = Me.ImageList1.Images.Item("Diag_Failed.png")
                            GridExRow.Cells.Item("resultsCode").Value = ResultCode.Failed
                        End If

                    Case Else
                        ' Custom entity rows pass their upper-cased display name as the table
                        ' name, e.g. "Projects" becomes "Select PROJECTS.PROJECTSID from
                        ' PROJECTS".
                        If (Not TestSQLSelect(GridExRow, GridExRow.DataRow.row("Connection").ToUpper)) Then ErrorCount += 1

                End Select

                GridExRow.EndEdit()
                ' A one-second pause after each row, so a run over the 7 fixed rows, plus one for
                ' a statement and one per custom entity, takes at least that many seconds.
                System.Threading.Thread.Sleep(1000)
            Next

            Me.GridEXViews.SelectedItems.Clear()
            Me.GridEXViews.Enabled = True
            Cursor.Current = Cursors.Default
            '=========================================
            'Run a report and display the results
            '=========================================
            If ErrorCount = 0 Then
                MessageBox.Show("Diagnostics completed. No errors found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Me.UsrPanelUrlGallanex1.Visible = True
                ' Check to see whether this is the final copy of the errors
                If Not File.Exists(Me.sDisplayErrorFileNameAndPath) Then
                    ' Offered only while the display marker is absent: answering Yes creates it
                    ' and reruns, and on that second run the marker exists, so the Else branch
                    ' shows the count without asking again.
                    If MessageBox.Show("Diagnostics completed. " & Chr(13) & ErrorCount.ToString & " errors found!" & Chr(13) & Chr(13) & "Run again with diagnostics set to a higher level?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                        '*************************************************************************************************
                        'To update the diagnostic level just create a text file with this text in this location to 
                        'update to the next error logging level in the diagnostics (included text insures no overwright)
                        'the level increases the continue to display errors while logging them again.
                        Dim newFile As New StreamWriter(Me.sDisplayErrorFileNameAndPath)
                        newFile.WriteLine("Gallanex Computing Error Log File")
                        newFile.Close()
                        ' The rerun is a nested call, so the outer Finally runs after the inner
                        ' one and the buttons end up enabled either way.
                        runDiagnostics()
                    End If
                Else
                    MessageBox.Show("Diagnostics completed. " & Chr(13) & ErrorCount.ToString & " errors found!", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As System.Exception
            ' Exceptions are only logged, not shown; in that case the grid stays disabled and only
            ' the buttons are re-enabled by Finally.
            LogError.Write(ex, "runDiagnostics")
        Finally
            Me.uiBtnRun.Enabled = True
            Me.uiBtnClose.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Builds a one-column ID select for the given table, runs it through getSQLGuids and marks the
    ''' row passed when any list comes back, even an empty one; on failure it shows
    ''' DiagResultString, which getSQLGuids filled in.
    ''' </summary>
    Private Function TestSQLSelect(ByVal cRow As Janus.Windows.GridEX.GridEXRow, ByVal Tablename As String) As Boolean
        Try
            Dim MyArray As ArrayList = Nothing
            Dim selectCommand As String = String.Empty
            Dim currentRowNumber As Integer

            '=========================================
            ' Prepare the select statment
            '=========================================
            If Tablename.ToUpper = "GROUP" Then
                ' The GROUP table is queried without the table-name prefix on its column, e.g.
                ' "Select GROUPID from GROUP" instead of "Select CONTACT.CONTACTID from CONTACT".
                selectCommand = "Select " & Tablename & "ID from " & Tablename
            Else
                selectCommand = "Select " & Tablename & "." & Tablename & "ID from " & Tablename
            End If

            '=========================================
            ' Display the results of the SQL Statment
            '=========================================
            cRow.Cells.Item("results").Text = "Running... " & Chr(13) & "[ " & selectCommand & " ]"
            Application.DoEvents()

            ' The current grid row is saved and restored around the query so the highlight stays
            ' on the row being tested.
            currentRowNumber = Me.GridEXViews.Row
            MyArray = getSQLGuids(selectCommand)
            Me.GridEXViews.Row = currentRowNumber

            ' Nothing means the query threw; the count is formatted with "n0", e.g. 1234 shows as
            ' "1,234 Contact records found" under an invariant-style culture.
            If MyArray IsNot Nothing Then
                cRow.Cells.Item("results").Value = MyArray.Count.ToString("n0") & " " & Gallanex.Common.Utilities.Strings.ProperCase(Tablename) & " records found"
                cRow.Cells.Item("results").Image = Me.ImageList1.Images.Item("Diag_CheckeredFlag.bmp")
                cRow.Cells.Item("resultsCode").Value = ResultCode.Passed
                Return True
            Else
                cRow.Cells.Item("results").Value = DiagResultString
                cRow.Cells.Item("results").Image = Me.ImageList1.Images.Item("Diag_Failed.png")
                cRow.Cells.Item("resultsCode").Value = ResultCode.Failed
                Return False
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "TestSQLSelect")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the caller's full statement rather than a generated one and reports the row count of
    ''' the first table in the returned DataSet; a Nothing result means getSQLDataSet caught an
    ''' error and left its text in DiagResultString.
    ''' </summary>
    Private Function TestSQLStatement(ByVal cRow As Janus.Windows.GridEX.GridEXRow, ByVal SelectStatement As String) As Boolean
        Try
            Dim MyDataSet As System.Data.DataSet = Nothing

            '=========================================
            ' Display the results of the SQL Statment
            '=========================================
            cRow.Cells.Item("results").Text = "Running... " & Chr(13) & "[ " & SelectStatement & " ]"
            Application.DoEvents()

            MyDataSet = getSQLDataSet(SelectStatement)
            If MyDataSet IsNot Nothing Then
                cRow.Cells.Item("results").Value = MyDataSet.Tables(0).Rows.Count.ToString("n0") & " records found"
                cRow.Cells.Item("results").Image = Me.ImageList1.Images.Item("Diag_CheckeredFlag.bmp")
                cRow.Cells.Item("resultsCode").Value = ResultCode.Passed
                Return True
            Else
                cRow.Cells.Item("results").Value = DiagResultString
                cRow.Cells.Item("results").Image = Me.ImageList1.Images.Item("Diag_Failed.png")
                cRow.Cells.Item("resultsCode").Value = ResultCode.Failed
                Return False
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "TestSQLStatement")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts any exception from the shared data call into a Nothing return, storing the message
    ''' plus the upper-cased select in DiagResultString for the calling Test function to display.
    ''' </summary>
    Private Function getSQLGuids(ByVal SelectCommand As String) As ArrayList
        Try
            Return Gallanex.Common.Data.SQL.getSQLGuids(Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB2, SelectCommand, -1)
        Catch ex As System.Exception
            DiagResultString = ex.Message & Chr(13) & "Select = '" & SelectCommand.ToUpper & "'"
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same error handling as getSQLGuids, but returns the whole DataSet, so TestSQLStatement can
    ''' count rows from an arbitrary statement.
    ''' </summary>
    Private Function getSQLDataSet(ByVal SelectCommand As String) As System.Data.DataSet
        Try
            Return Gallanex.Common.Data.SQL.getSQLDataSet(Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB2, SelectCommand)
        Catch ex As System.Exception
            DiagResultString = ex.Message & Chr(13) & "Select = '" & SelectCommand.ToUpper & "'"
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes a data-link file: the two prefix bytes, a "[oledb]" header line, the standard comment
    ''' line and then the connection string, all as Encoding.Unicode text so the text matches the
    ''' prefix.
    ''' </summary>
    Private Sub CreateUDL(ByVal TestUDLFile As String, ByVal ConnectionString As String)
        ' This process creates a permanent file, therefore users may have to delete the file themselves.

        Dim nextLine As String
        ' Uses fixed file number 1, so the file must be closed by FileClose(1) at the end before
        ' anything else opens that number.
        FileOpen(1, TestUDLFile, OpenMode.Binary, OpenAccess.Write)

        ' This is the Unicode prefix:
        FilePut(1, CType(255, Byte), 1)
        ' The two prefix bytes go to explicit positions 1 and 2; the FilePut calls after this pass
        ' no position and write at the current position, appending the text after them.
        FilePut(1, CType(254, Byte), 2)

        ' Since VBs Print and WriteLine types of functions write ANSI data, it's necessary
        ' to use FilePut() with unicoded text:

        Dim bytes() As Byte
        nextLine = "[oledb]" & vbCrLf
        bytes = System.Text.Encoding.Unicode.GetBytes(nextLine)
        FilePut(1, bytes)

        ' Notice the ADO-case comment line:
        nextLine = "; Everything after this line is an OLE DB initstring" & vbCrLf
        bytes = System.Text.Encoding.Unicode.GetBytes(nextLine)
        FilePut(1, bytes)

        ' The connection string is written last with no trailing line break.
        nextLine = ConnectionString
        bytes = System.Text.Encoding.Unicode.GetBytes(ConnectionString)
        FilePut(1, bytes)
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Opening and closing the connection is the entire test; success or the exception message is
    ''' left in DiagResultString for runDiagnostics to show on the database row.
    ''' </summary>
    Private Function TestConnection(ByVal connectString As String) As Boolean
        Dim conn As System.Data.OleDb.OleDbConnection
        conn = New System.Data.OleDb.OleDbConnection
        Try

            conn.ConnectionString = connectString
            conn.Open()
            conn.Close()
            DiagResultString = "Successfully connected to database!"
            Return True

        Catch ex As System.Exception
            DiagResultString = "Cannot connect, Error:" & ex.Message
            Return False
        Finally
            ' Runs on both paths; calling Close on a connection that is already closed or never
            ' opened has no effect.
            conn.Close()
        End Try


    End Function

#End Region

  
End Class
