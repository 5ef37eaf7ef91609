' Shows an error dialog that reports the user's choice through returnValue: empty on Close,
' "BREAK" from the debug button. It also offers copying the details text, expanding the window to
' show details, and killing the process. A diagnostics button writes two text reports to the
' desktop. The first lists every assembly loaded in the current AppDomain. The second inspects the
' plugin folder's DLLs and their references without executing them.
Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32
Imports System.Text

' LogError of Gallanex.Common.WebService fills this form's (Friend) labels.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Gallanex.Common.WebService")>


Public Class frmError

    ''' <summary>
    ''' Stays Nothing until a button handler assigns it, so callers should read it through the
    ''' property.
    ''' </summary>
    Private _returnValue As String

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        If File.Exists("c:\GallanexDebug.txt") Then uiBtnDebug.Visible = True

    End Sub

    Public Property returnValue() As String
        Get
            ' Maps Nothing to "", so a caller can compare the result without a null check even if
            ' the form closed some other way.
            If _returnValue IsNot Nothing Then Return _returnValue
            Return ""
        End Get
        Set(ByVal Value As String)
            _returnValue = Value
        End Set
    End Property

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        returnValue = ""
        Me.Close()
    End Sub

    Private Sub uiBtnBreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDebug.Click
        returnValue = "BREAK"
        Me.Close()
    End Sub

    Private Sub UiCopyToClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        ' This overload leaves copy off, so the text may not stay on the clipboard after the
        ' application exits.
        Clipboard.SetDataObject(TextBox1.Text)
        System.Windows.Forms.MessageBox.Show("Message is now on your clipboard. You can paste it into any document.", "Gallanex Error", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub uiBtnSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        returnValue = "EMAIL"
        Me.Close()
    End Sub

    Private Sub uiBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExit.Click
        ' Kill ends the process at once. Form closing events and pending Finally blocks do not
        ' run, and returnValue is never read.
        Dim thisProcess As Process = Process.GetCurrentProcess()
        thisProcess.Kill()
    End Sub

    Private Sub btnViewDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewDetails.Click
        ' The toggle works only off the exact height 320. A window at 320 grows to 600, while any
        ' other height, including one the user resized, collapses back to 320.
        If Me.Height = 320 Then
            btnViewDetails.Text = "Hide details"
            Me.Height = 600
        Else
            Me.Height = 320
            btnViewDetails.Text = "View details"
        End If
    End Sub

    Private Sub btnDLLLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDLLLog.Click
        ' The two reports run in sequence, each showing its own message box. The dependency check
        ' still runs if the dump failed, because the dump catches its own errors.
        DumpLoadedAssembliesToDesktop()
        CheckGallanexDependencies()

    End Sub

    Public Sub DumpLoadedAssembliesToDesktop()

        Try

            Dim desktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Dim outputFile As String = IO.Path.Combine(desktopPath, "LoadedAssemblies.txt")

            ' Passing False overwrites any earlier dump file instead of appending to it.
            Using writer As New IO.StreamWriter(outputFile, False)

                writer.WriteLine("=== ACT Loaded Assemblies Dump ===")
                writer.WriteLine("Machine: " & Environment.MachineName)
                writer.WriteLine("User: " & Environment.UserName)
                writer.WriteLine("Time: " & DateTime.Now.ToString())
                writer.WriteLine("")

                Dim assemblies = AppDomain.CurrentDomain.GetAssemblies()

                For Each asm As Reflection.Assembly In assemblies

                    writer.WriteLine("--------------------------------------------------")
                    writer.WriteLine("Full Name: " & asm.FullName)

                    ' Location and CodeBase can throw for in-memory (dynamic) assemblies. Each is
                    ' guarded separately so one failure does not drop the rest of that assembly's
                    ' entry.
                    Try
                        writer.WriteLine("Location : " & asm.Location)
                    Catch
                        writer.WriteLine("Location : (Dynamic / No Location)")
                    End Try

                    Try
                        writer.WriteLine("CodeBase : " & asm.CodeBase)
                    Catch
                        writer.WriteLine("CodeBase : (Unavailable)")
                    End Try

                    writer.WriteLine("Version  : " & asm.GetName().Version.ToString())
                    writer.WriteLine("IsDynamic: " & asm.IsDynamic.ToString())
                    writer.WriteLine("")

                Next

                writer.WriteLine("=== END OF DUMP ===")

            End Using

            MessageBox.Show("Assembly dump complete." & Environment.NewLine & outputFile,
                            "Impact Debug",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)

        Catch ex As Exception
            ' Any failure, including one that left the file only partly written, is reported here
            ' instead of reaching the click handler.
            MessageBox.Show("Error dumping assemblies: " & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Shared because it uses no form state. Unlike the dump, it has no outer Try, so exceptions
    ''' from writing the report go up to the caller.
    ''' </summary>
    Public Shared Sub CheckGallanexDependencies()

        Dim pluginFolder As String = "C:\Program Files\ACT\Act for Windows\Plugins"
        Dim desktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Dim reportPath As String = Path.Combine(desktopPath, "GallanexDependencyReport.txt")

        Dim sb As New StringBuilder()
        sb.AppendLine("=== GALLANEX DEPENDENCY CHECK ===")
        sb.AppendLine("Machine: " & Environment.MachineName)
        sb.AppendLine("Time: " & DateTime.Now.ToString())
        sb.AppendLine()

        If Not Directory.Exists(pluginFolder) Then
            sb.AppendLine("Plugin folder not found.")
            ' Even when the folder is missing, a report holding just the header and this line is
            ' still written.
            File.WriteAllText(reportPath, sb.ToString())
            Return
        End If

        Dim gallanexDlls = Directory.GetFiles(pluginFolder, "Gallanex*.dll")

        For Each dllPath In gallanexDlls

            sb.AppendLine("--------------------------------------------------")
            sb.AppendLine("Assembly: " & Path.GetFileName(dllPath))

            Try
                ' Load assembly metadata without executing
                Dim asmName = AssemblyName.GetAssemblyName(dllPath)
                ' GetAssemblyName reads only the file's manifest, and ReflectionOnlyLoadFrom below
                ' loads it for inspection only, so no plugin code runs.
                sb.AppendLine("Version: " & asmName.Version.ToString())

                ' Inspect references using reflection-only load
                Dim asm = Assembly.ReflectionOnlyLoadFrom(dllPath)
                Dim refs = asm.GetReferencedAssemblies()

                For Each reference In refs

                    ' Only check Gallanex or Janus references
                    If reference.Name.StartsWith("Gallanex") OrElse
                       reference.Name.StartsWith("Janus") Then

                        ' A match is judged by file name only. A reference named X.Core counts as
                        ' present whenever Plugins\X.Core.dll exists, whatever that file's
                        ' version.
                        Dim expectedPath = Path.Combine(pluginFolder, reference.Name & ".dll")
                        Dim exists = File.Exists(expectedPath)

                        sb.AppendLine("  -> " & reference.Name & ", Version=" & reference.Version.ToString())
                        sb.AppendLine("     Exists in Plugins: " & exists.ToString())

                        If Not exists Then
                            sb.AppendLine("     *** MISSING ***")
                        End If

                    End If

                Next

            Catch ex As Exception
                ' A bad or unreadable DLL is noted in the report, and the loop goes on to the next
                ' file.
                sb.AppendLine("  ERROR reading assembly: " & ex.Message)
            End Try

            sb.AppendLine()

        Next

        sb.AppendLine("=== END REPORT ===")

        File.WriteAllText(reportPath, sb.ToString())
        MsgBox("Gallanex dependency report created:" & vbCrLf & reportPath)

    End Sub

End Class
