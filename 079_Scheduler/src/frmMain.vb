' Runs a script attached to a saved button layout without showing any UI, driven entirely by
' command-line arguments read in the constructor. With six arguments whose first is AIStudio=True,
' it logs the host framework on, finds the layout file under the workgroup's Layouts folder, picks
' the button matching the given id, expands and compiles its script, runs it and logs any errors.
' A successful log-on, an exception during log-on and a missing pad file each end the process with
' Kill before the form appears. HostFrameworkAutoRun must be logged on before RunTimer runs,
' because layout lookup, expression evaluation and compiling all use it. A timer started in the
' constructor ends the process once the date has changed.
Imports System.Threading
Imports Act.Framework
Imports Act.UI
Imports Gallanex.AI.UI.helpers
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Compiler

Public Class frmMain
    Dim CurrentTaskName As String = String.Empty
    ''' <summary>
    ''' Logged on in the constructor and then reused for the layout path, the compiler and
    ''' expression evaluation, so every later step depends on that log-on having succeeded.
    ''' </summary>
    Dim HostFrameworkAutoRun As New ActFramework
    ''' <summary>
    ''' Captured when the form instance is created; Timer1_Tick compares it with the current time to
    ''' decide when to end the process.
    ''' </summary>
    Private starttime As DateTime = Now
    Dim CurrentConnectionString As String = String.Empty
    Dim LayoutFileName As String = String.Empty
    Dim autotype As String = ""
    Dim padFile As String = ""
    Dim usr As String = ""
    Dim pwd As String = ""
    Dim autorunID As String = ""
    Private ReadOnly logfile As New Gallanex.Common.Utilities.LogFile(True, "Automation")
    <STAThread>
    Public Shared Sub Main()
        Windows.Forms.Application.Run(frmMain)
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Timer1.Enabled = True 'set temp timer to prevent runaway 


        Dim argi As Int32 = My.Application.CommandLineArgs.Count

        If My.Application.CommandLineArgs.Count > 0 Then


            ' Only the one-argument and six-argument forms do anything; two to five arguments are
            ' accepted and ignored, and more than six reach the logging branch at the end.
            If My.Application.CommandLineArgs.Count = 1 Then
                CurrentTaskName = My.Application.CommandLineArgs(0)

            ElseIf My.Application.CommandLineArgs.Count = 2 Then

            ElseIf My.Application.CommandLineArgs.Count = 3 Then

            ElseIf My.Application.CommandLineArgs.Count = 4 Then

            ElseIf My.Application.CommandLineArgs.Count = 5 Then

            ElseIf My.Application.CommandLineArgs.Count = 6 Then
                autotype = My.Application.CommandLineArgs.Item(0)
                padFile = My.Application.CommandLineArgs.Item(1)
                usr = My.Application.CommandLineArgs.Item(2)
                pwd = My.Application.CommandLineArgs.Item(3)
                autorunID = My.Application.CommandLineArgs.Item(4) 'action button id in layout

                LayoutFileName = My.Application.CommandLineArgs.Item(5)

                ' Any other first argument leaves the fields filled but runs nothing, so the form
                ' simply opens.
                If autotype = "AIStudio=True" Then

                    If IO.File.Exists(padFile) Then
                        Try
                            ' Log-on reads the arguments directly: the pad file path, the
                            ' decrypted user name, and the decrypted password, or an empty
                            ' password when the fourth argument is empty so Decrypt is never
                            ' called on it.
                            HostFrameworkAutoRun.LogOn(My.Application.CommandLineArgs.Item(1),
                                                        Security.Decrypt(My.Application.CommandLineArgs.Item(2)),
                                                        IIf(My.Application.CommandLineArgs.Item(3) = String.Empty, "", Security.Decrypt(My.Application.CommandLineArgs.Item(3))))
                            ' If log-on returns without an exception but IsLoggedOn is false,
                            ' nothing is killed and construction finishes, so the form is shown.
                            If HostFrameworkAutoRun.IsLoggedOn Then
                                RunTimer(LayoutFileName)
                                logfile.Record(" AIStudio: Completed!")
                                Process.GetCurrentProcess.Kill()
                            End If
                        Catch error1 As IO.FileNotFoundException
                            logfile.Record(" file not found = " & error1.Message)
                            Process.GetCurrentProcess.Kill()
                        Catch ex As Exception
                            logfile.Record(" Could not log into database = " & My.Application.CommandLineArgs.Item(1))
                            Process.GetCurrentProcess.Kill()
                        End Try
                    Else
                        logfile.Record(" Arg 2 file not found = " & My.Application.CommandLineArgs.Item(1))
                        Process.GetCurrentProcess.Kill()
                    End If
                End If

            Else
                ' Reached only with more than six arguments; the process keeps running and the
                ' form opens.
                logfile.Record(" Arg 1 not AutoRun=True = " & My.Application.CommandLineArgs.Item(1))
            End If

        Else

        End If

    End Sub


    Private Sub RunTimer(LayoutFileName As Object)
        Try

            ' Example: a workgroup path of C:\WG and a layout name Daily give
            ' C:\WG\Layouts\Daily.AI.
            Dim Filename As String = HostFrameworkAutoRun.SupplementalFileManager.Workgroup.Path.ToString + "\Layouts\" +
                                     LayoutFileName + ".AI"
            If Not IO.File.Exists(Filename) Then
                Throw New IO.FileNotFoundException(" Layout file not found = " & Filename)
            End If 'layout file does not exist



            Dim ButtonsLayout = ActionsLayoutHelper.GetButtonLayoutCached(Filename)


            ' Every button whose Id text equals autorunID runs in layout order, so duplicate Ids
            ' run more than once, and no match runs nothing and writes no log entry.
            For Each button As ButtonLayoutInfo In ButtonsLayout.Buttons

                If button.Id.ToString = autorunID.ToString Then
                    Dim runErrors = RunScriptInternalNoUI(button)
                    For Each runError As CodeDom.Compiler.CompilerError In runErrors
                        logfile.Record(" AIStudio script error = " & runError.ToString)
                    Next
                End If

            Next button

            ' After the scripts return, the process waits six seconds and then ends itself, so on
            ' every path this method ends the process instead of returning.
            System.Threading.Thread.Sleep(6000)

            Process.GetCurrentProcess.Kill()


        Catch ex As Exception
            ' Any exception, including a missing layout file, is logged and the process is ended
            ' without logging completion.
            logfile.Record(" AIStudio run failed = " & ex.Message)
            Process.GetCurrentProcess.Kill()
        End Try
    End Sub
    ''' <summary>
    ''' Returns an empty collection on success; each failure, exceptions included, becomes a
    ''' compiler error, so RunTimer only has to log the entries.
    ''' </summary>
    Private Function RunScriptInternalNoUI(btn As ButtonLayoutInfo) As CodeDom.Compiler.CompilerErrorCollection
        Dim Result As New CodeDom.Compiler.CompilerErrorCollection

        Try

            If btn Is Nothing Then
                Result.Add(AiCompiler.CreateInternalCompilerError(New ArgumentNullException(NameOf(btn))))
                Return Result
            End If

            If btn.ACTCodeSnippet Is Nothing OrElse String.IsNullOrWhiteSpace(btn.ACTCodeSnippet.ToString) Then
                Result.Add(AiCompiler.CreateInternalCompilerError(New InvalidOperationException("There is no script to run.")))
                Return Result
            End If

            Dim _gallanexCompiler As New AiCompiler(Nothing, HostFrameworkAutoRun, Nothing)
            ' The snippet is first expanded by GetScriptMergedNoUI; a Nothing or blank result from
            ' that step is reported as a failed script and is not compiled.
            Dim ScriptText As String = GetScriptMergedNoUI(btn.ACTCodeSnippet.ToString)
            Dim FunctionText As String = If(btn.FunctionText, String.Empty)

            If String.IsNullOrWhiteSpace(ScriptText) Then
                Result.Add(AiCompiler.CreateInternalCompilerError(New ArgumentException("Script failed.", "txtexpression")))
                Return Result
            End If

            ' Errors returned by CompileAndRunCode take precedence; the compiler's own
            ' CompilerErrors property is checked only when that call returns Nothing.
            Dim compilerErrors = _gallanexCompiler.CompileAndRunCode(ScriptText, FunctionText, Nothing, Nothing, Nothing)
            If compilerErrors IsNot Nothing Then
                Return compilerErrors
            End If

            If _gallanexCompiler.CompilerErrors IsNot Nothing Then
                Return _gallanexCompiler.CompilerErrors
            End If

            Return Result
        Catch ex As Exception
            Result.Add(AiCompiler.CreateInternalCompilerError(ex))
            Return Result
        End Try

    End Function
    ''' <summary>
    ''' Evaluates the text with GetExpression against the logged-on host framework and returns the
    ''' result as a string; any exception is swallowed and Nothing is returned, which the caller
    ''' reports as a failed script.
    ''' </summary>
    Private Function GetScriptMergedNoUI(txt As String) As String
        Try
            Dim _tbl As ACTData.ACTTableName = Nothing
            Dim _bt = (Convert.ToString(Gallanex.Common.Classes.Math.GetExpression(Nothing, HostFrameworkAutoRun, txt, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _tbl, Nothing)))
            Return _bt
        Catch
        End Try
        Return Nothing
    End Function
#Region "Form Stuff"
    ''' <summary>
    ''' The title shows the fixed text whenever the assembly title is set and falls back to the
    ''' assembly file name otherwise.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Set the title of the application.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = "Impact Scheduler"
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        'Format version information using value from My.Application.Info
        Version.Text = System.String.Concat("Version ", My.Application.Info.Version.Major.ToString(), "  ( build " & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).ProductVersion & " )")

        Copyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close() ' Close this form.
    End Sub

    ''' <summary>
    ''' DateDiff with DateInterval.Day counts calendar-day boundaries crossed, so a start at 23:50
    ''' and a tick at 00:05 gives 1 and ends the process; any error in the check is ignored so the
    ''' timer keeps ticking.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try

            If DateDiff(DateInterval.Day, starttime, Now) > 0 Then
                logfile.Record(" open longer then 1 day: app was closed.")
                Process.GetCurrentProcess.Kill()
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub Copyright_Click(sender As Object, e As EventArgs) Handles Copyright.Click

    End Sub
End Class
