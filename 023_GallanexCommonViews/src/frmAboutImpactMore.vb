' Backs a support dialog with four jobs: it lists loaded assemblies in a grid, toggles
' registration of a Word add-in loader, writes and opens a temporary data link file for the host's
' OLE DB connection, and launches diagnostic, speed-test and repair actions against the host
' framework. The constructor resolves preferences first, because both the add-in button caption
' and the add-in click handler read a stored registration flag from them. RefreshList rebuilds the
' grid's data from the current application domain on load and whenever the show-all checkbox
' changes.
Imports System.IO
Public Class frmAboutImpactMore

    ''' <summary>
    ''' Replaced by each RefreshList call and bound to the grid under the table name Components.
    ''' </summary>
    Private gridDataSource As DataSet
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)
        MyBase.New()

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences


        ' When no preferences are passed, a fallback is built from the preference folder. If the
        ' framework is not logged on, the workgroup path and database name stay empty strings and
        ' are passed as such.
        If Me.Preferences Is Nothing Then
            Dim UserAdminPath As String = String.Empty
            Dim databasename As String = String.Empty
            If Me.HostFramework.IsLoggedOn Then
                UserAdminPath = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                databasename = Me.HostFramework.CurrentDatabase
            End If
            Me.Preferences = New Gallanex.Common.Classes.Preferences_Impact(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", UserAdminPath, databasename)
            Me.Preferences.CurrentDatabaseName = databasename
        End If


        ' Only the exact text FALSE selects the Register caption; any other stored value shows
        ' UNRegister.
        If Me.Preferences.GetValue("IsRegisteredV12:adxloader64.dll") = "FALSE" Then
            uiBtnWordAddon.Text = "Register Word-Addon"
        Else
            uiBtnWordAddon.Text = "UNRegister Word-Addon"
        End If

    End Sub

    Private Sub AboutFormMore_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.RefreshList()

    End Sub

    Private Sub RefreshList()
        Try
            ' A new DataSet on every call means the grid is rebound to fresh rows rather than
            ' appended to, so toggling the checkbox does not duplicate entries.
            gridDataSource = New DataSet
            Dim objDataTable1 As New DataTable("Components")
            'a) Create the DataTable structure
            objDataTable1.Columns.Add("Name", GetType(System.String))
            objDataTable1.Columns.Add("Version", GetType(System.String))
            objDataTable1.Columns.Add("location", GetType(System.String))
            gridDataSource.Tables.Add(objDataTable1)

            Dim assemblies() As System.Reflection.Assembly = _
                System.AppDomain.CurrentDomain.GetAssemblies()
            For Each currentAssembly As System.Reflection.Assembly In assemblies
                Try
                    Dim name As String = currentAssembly.GetName().Name
                    Dim version As String = String.Empty
                    Dim location As String = String.Empty
                    ' File.Exists returns False for an empty Location, so in-memory assemblies
                    ' take the else branch. There they fall back to the CLR runtime version string
                    ' and the full display name instead of a file version and path.
                    If File.Exists(currentAssembly.Location) Then
                        Try
                            ' FileVersion is Nothing when the file has no version resource;
                            ' ToString then throws, and the catch leaves the version empty.
                            version = FileVersionInfo.GetVersionInfo(currentAssembly.Location).FileVersion.ToString()
                        Catch ex As Exception
                            version = ""
                        End Try

                        location = currentAssembly.Location
                    Else
                        version = currentAssembly.ImageRuntimeVersion
                        location = currentAssembly.FullName
                    End If
                    ' In VB this comparison is also true for an empty string, so both Nothing and
                    ' empty end as String.Empty and every cell holds a string.
                    If version = Nothing Then
                        version = String.Empty
                    End If
                    If chkShowAllDlls.Checked Then
                        objDataTable1.Rows.Add(New Object() {name, version, location})
                    Else
                        ' Without the checkbox, only assemblies whose name contains GALLANEX in any
                        ' letter case are listed.
                        If name.ToUpper.Contains("GALLANEX") Then
                            objDataTable1.Rows.Add(New Object() {name, version, location})
                        End If
                    End If
                Catch ex As Exception
                    ' A failure skips only that assembly and the loop continues. Errors whose
                    ' message exactly matches the dynamic-assembly text are not logged; all others
                    ' are logged.
                    If ex.Message <> "The invoked member is not supported in a dynamic assembly." Then
                        Gallanex.Common.Utilities.LogError.Write(ex, "")
                    End If


                End Try
            Next
            ' Binding happens only after the loop finishes, so the grid never shows a partly
            ' filled table.
            Me.GridEX1.SetDataBinding(gridDataSource, "Components")


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "")

        End Try

    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub chkACTAssemblies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.RefreshList()
    End Sub
    ''' <summary>
    ''' Writes a UTF-16 little-endian data link file: the FF FE byte order mark at byte positions 1
    ''' and 2, then the [oledb] header, a comment line and the connection string, each encoded with
    ''' Encoding.Unicode so the bytes match the mark. File number 1 is fixed, so no other VB file
    ''' handle 1 may be open at the same time. The Finally block releases the handle even when a
    ''' write fails.
    ''' </summary>
    Private Sub CreateUDL(ByVal TestUDLFile As String, ByVal ConnectionString As String)
        Dim sLine As String

        FileOpen(1, TestUDLFile, OpenMode.Binary, OpenAccess.Write)
        Try
            '1) Write the byte order marker to the UDL file
            FilePut(1, CType(&HFF, [Byte]), 1)
            FilePut(1, CType(&HFE, [Byte]), 2)

            '2) Write the first line of text; everything after this
            '   line is recognized as an OLE DB connection string.
            sLine = "[oledb]" & vbCrLf
            Dim Bytes As Byte() = System.Text.Encoding.Unicode.GetBytes(sLine)
            ' With no record number given, FilePut continues at the current position, directly
            ' after the two mark bytes.
            FilePut(1, Bytes)

            '3) Write the second line of text; everything after this
            '   line is recognized as an OLE DB connection string.
            sLine = "; Everything after this line is an OLE DB initstring" & vbCrLf
            Bytes = System.Text.Encoding.Unicode.GetBytes(sLine)
            FilePut(1, Bytes)

            '4) Write a third line of text to the UDL file; note
            '   that the text is written in UNICODE format. Syntax
            '   is provider dependent.
            sLine = ConnectionString
            ' The connection string gets no trailing line break, so it is the last line in the
            ' file.
            Bytes = System.Text.Encoding.Unicode.GetBytes(ConnectionString)
            FilePut(1, Bytes)

        Finally
            FileClose(1)
        End Try
    End Sub

    Private Sub uiBtnDataLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDataLink.Click
        Try
            ' The file has a fixed name in the temp folder. Any earlier copy is deleted first so
            ' the file is created anew on each click.
            Dim TestUDLFile As String = System.IO.Path.GetTempPath & "ACTOLEDB.UDL"
            If File.Exists(TestUDLFile) Then
                File.Delete(TestUDLFile)
            End If
            Me.CreateUDL(TestUDLFile, Me.HostFramework.CurrentACTOLEDB2)

            ' Starting a .udl path opens it through the shell's file association for that
            ' extension.
            Process.Start(TestUDLFile)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ACTOLEDB", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtntestOLE_Click")
        End Try
    End Sub

    Private Sub uiBtnSysInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Process.Start("MSInfo32.exe")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub uiBtnWordAddon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnWordAddon.Click
        ' The direction comes from the stored flag, not from the actual registration state. The
        ' flag is written only when the register or unregister call succeeds (both log their own
        ' errors and return False).
        If Preferences.GetValue("IsRegisteredV12:adxloader64.dll") = "FALSE" Then
            If Gallanex.Common.Utilities.Computer.RegisterDLL(Application.StartupPath & "\Plugins\adxloader64.dll", False) Then Preferences.SetValue("IsRegisteredV12:adxloader64.dll", "TRUE")
        Else


            If Gallanex.Common.Utilities.Computer.UnRegisterDLL(Application.StartupPath & "\Plugins\adxloader64.dll", False) Then Preferences.SetValue("IsRegisteredV12:adxloader64.dll", "FALSE")
        End If

        ' The caption is recomputed from the flag after the attempt, so when a register or
        ' unregister call fails, the flag and the caption stay as they were.
        If Preferences.GetValue("IsRegisteredV12:adxloader64.dll") = "FALSE" Then
            uiBtnWordAddon.Text = "Register  Word-Addon"
        Else
            uiBtnWordAddon.Text = "UNRegister Word-Addon"
        End If

    End Sub

    Private Sub uiBtnActError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnActError.Click
        Try
            ' The Boolean result of RegisterDLL is not checked, so a reported failure shows
            ' nothing; only exceptions reach the catch.
            Gallanex.Common.Utilities.Computer.RegisterDLL(Application.StartupPath & "\COleDBSecurity.dll", False)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnActError_Click")
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub uibtnDiagnosticsRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnDiagnosticsRun.Click

        Try
            ' The default button is the second one, No, so pressing Enter dismisses the prompt
            ' without starting the lengthy diagnostics.
            Dim response As System.Windows.Forms.DialogResult = MessageBox.Show("Run ACT! OLEDB.2 diagnostics now? " & ControlChars.Cr & ControlChars.Cr & "This may take a minute or two to run.", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If response = System.Windows.Forms.DialogResult.Yes Then
                ' Using disposes the diagnostics form once its modal run ends; it receives the
                ' same preferences object this form resolved.
                Using frm As New frmSQLOLEDBDiag(Me.HostFramework, Me.Preferences, String.Empty)
                    frm.ShowDialog(Me)
                End Using
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uibtnDiagnosticsRun_Click")
        End Try
    End Sub

    Private Sub uibtnDiagnosticsRebuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnDiagnosticsRebuild.Click
        ' This handler has no Try block, unlike most others, so an exception from the rebuild call
        ' propagates out of the click handler.
        ActDiag.RunOLEBDReportRebuild(Me.HostApplication, Me.HostFramework)
    End Sub

    Private Sub btnSupportFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupportFiles.Click
        Try
            ' Opens the Gallanex subfolder of the workgroup path in the shell. Any failure, such
            ' as a missing folder, is both logged and shown to the user.
            Process.Start(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnSupportFiles_Click")
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chkShowAllDlls_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAllDlls.CheckedChanged
        Me.RefreshList()
    End Sub


    Private Sub btnSpeedTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeedTest.Click
        Using f As New Gallanex.Common.Views.frmAboutImpactMoreSpeed(Me.HostApplication, Me.HostFramework, Me.Preferences)
            ' The speed-test form is shown modally without an owner, unlike the diagnostics form,
            ' and is disposed when it closes.
            f.ShowDialog()
        End Using

    End Sub

    Private Sub btnDLLLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDLLLog.Click
        DumpLoadedAssembliesToDesktop()

    End Sub
    ''' <summary>
    ''' Writes a plain-text report of every assembly in the current application domain to
    ''' LoadedAssemblies.txt on the desktop, overwriting any earlier one because append is False. It
    ''' then tells the user the path and opens the file. An exception outside the per-field Try
    ''' blocks ends the dump, and only a message box reports it; nothing is logged.
    ''' </summary>
    Public Sub DumpLoadedAssembliesToDesktop()
        Try
            Dim desktopPath As String =
            Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Dim filePath As String =
            IO.Path.Combine(desktopPath, "LoadedAssemblies.txt")
            Using writer As New IO.StreamWriter(filePath, False)
                writer.WriteLine("=== ACT Loaded Assemblies Dump ===")
                writer.WriteLine("Machine: " & Environment.MachineName)
                writer.WriteLine("User: " & Environment.UserName)
                writer.WriteLine("Time: " & DateTime.Now.ToString())
                writer.WriteLine("")
                Dim asmList() As System.Reflection.Assembly =
                AppDomain.CurrentDomain.GetAssemblies()
                For Each asmm As System.Reflection.Assembly In asmList
                    writer.WriteLine("--------------------------------------------------")
                    writer.WriteLine("Full Name: " & asmm.FullName)
                    ' Location and CodeBase are wrapped separately because they can throw for
                    ' dynamic assemblies. A failure writes a placeholder line and the loop goes on
                    ' to the next field.
                    Try
                        writer.WriteLine("Location : " & asmm.Location)
                    Catch
                        writer.WriteLine("Location : (Dynamic / No Location)")
                    End Try
                    Try
                        writer.WriteLine("CodeBase : " & asmm.CodeBase)
                    Catch
                        writer.WriteLine("CodeBase : (Unavailable)")
                    End Try
                    ' Version and IsDynamic sit outside any inner Try, so an exception here stops
                    ' the whole dump at this assembly.
                    writer.WriteLine("Version  : " & asmm.GetName().Version.ToString())
                    writer.WriteLine("IsDynamic: " & asmm.IsDynamic.ToString())
                    writer.WriteLine("")
                Next
                writer.WriteLine("=== END OF DUMP ===")
            End Using
            MessageBox.Show("Assembly dump complete." &
            Environment.NewLine & filePath,
            "Impact Debug",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
            Process.Start(filePath)
        Catch ex As Exception
            MessageBox.Show("Error dumping assemblies: " & ex.Message)
        End Try
    End Sub

    Private Sub uiBtnFixActivity_Click(sender As Object, e As EventArgs) Handles uiBtnFixActivity.Click
        ' Hands the host framework to the activities repair routine. As with the rebuild button,
        ' there is no Try block, so errors propagate from the click handler.
        Gallanex.Common.Classes.Activities.FIX_PRC_CLR_GET_ACTIVITIES(Me.HostFramework)
    End Sub
End Class
