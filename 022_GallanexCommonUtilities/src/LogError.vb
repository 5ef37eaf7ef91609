' Records exceptions for the program by formatting exception, host, user and stack details into
' text. The text is appended to a log in the user's Documents folder, and a dialog can optionally
' break into the debugger or hand the report to a mail client. Every Write overload ends in the
' six-argument Write, which checks marker files to set LogErrorLevel and builds two copies of the
' report. One copy is plain and the other is marked with "%0A" for mail; Write appends the plain
' one to the log and, at level 3, shows frmError. ExceptionToString and EnhancedStackTrace walk
' inner exceptions and stack frames, and the header helpers return fallback text instead of
' throwing. The shared state is the cached parent assembly and LogErrorLevel, which each Write
' call resets.
Option Explicit On

#Region " ExceptionManager"
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Text
Imports System
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Security.Principal
#End Region


''' <summary>
''' Holds only Shared members, so callers use it through the class name and never create an
''' instance.
''' </summary>
Public NotInheritable Class LogError

#Region " Print Screen "
    ''' <summary>
    ''' BitBlt copies a rectangle of pixels from the source device context at xSrc, ySrc to the
    ''' destination at x, y, and dwRop selects the raster operation used to combine them.
    ''' </summary>
    Private Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Int32, ByVal x As Int32, ByVal y As Int32, _
            ByVal nWidth As Int32, ByVal nHeight As Int32, ByVal hSrcDC As Int32, _
            ByVal xSrc As Int32, ByVal ySrc As Int32, ByVal dwRop As Int32) As Int32
    ''' <summary>
    ''' Returns a device context handle for the given window, which must later be given back with
    ''' ReleaseDC.
    ''' </summary>
    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Int32) As Int32
    'Parameters:
    '1. Handle to a window for which the device context is desired, in this case, the entire screen.
    '
    Private Declare Function ReleaseDC Lib "user32" _
            (ByVal hwnd As Int32, ByVal hdc As Int32) As Int32
    'Parameters:
    '1. Handle to window where the device context was retrieved.
    '2. The device context handle retrieved with the GetDC() function.
    'Use the above functions to print screen.
#End Region

#Region " Vars "
    ''' <summary>
    ''' Cache filled on the first ParentAssembly call and reused by every later report.
    ''' </summary>
    Private Shared _objParentAssembly As Assembly = Nothing
    ''' <summary>
    ''' Log file under the user's Documents folder; each report is appended to the end of it,
    ''' separated by a dashed line.
    ''' </summary>
    Friend Shared sErrorLogFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\" & "GallanexErrorLog.txt"

    ''' <summary>
    ''' Reset to 0 at the start of every full Write call and then raised by the marker files found
    ''' on disk, so creating or deleting those files takes effect on the next report.
    ''' </summary>
    Friend Shared LogErrorLevel As Integer = 0
    'NO FILE =0%
    'LogErrors.txt=2%
    'DisplayErrors.txt=3%

    Public Shared ReadOnly Property LogErrorFileName() As String
        Get
            ' Only whether this file exists matters: its presence makes Write log reports. The
            ' path is rebuilt from the Documents folder on each read.
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\" & "LogErrors.txt"
        End Get
    End Property
    ''' <summary>
    ''' Path rebuilt from the Documents folder on each read, like the other marker file paths.
    ''' </summary>
    Public Shared ReadOnly Property SafeModeFileName() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\" & "SafeMode.txt"
        End Get
    End Property
    ''' <summary>
    ''' When this file exists, Write sets level 3 even if LogErrors.txt is also present, so the
    ''' dialog is shown as well as the log being written.
    ''' </summary>
    Public Shared ReadOnly Property DisplayErrorsFileName() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\" & "DisplayErrors.txt"
        End Get
    End Property
#End Region

#Region " Write() "
    ''' <summary>
    ''' Fills in the default sender and an empty full name. The full name is then replaced by the
    ''' same default inside the main overload.
    ''' </summary>
    Public Overloads Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String)
        ' Source is used as both plugin name and version. It may be Nothing here; it is passed
        ' on as is, without being dereferenced.
        Write(myException, sDescription, myException.Source, myException.Source, "plugin@vendor.example", "")
    End Sub
    ''' <summary>
    ''' Same as the two-argument overload but with caller-supplied plugin name and version.
    ''' </summary>
    Public Overloads Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String, ByVal sPluginName As String, ByVal sPluginVersion As String)
        Write(myException, sDescription, sPluginName, sPluginVersion, "plugin@vendor.example", "")
    End Sub
    ''' <summary>
    ''' Builds the report, appends it to the log and, at level 3, shows the error dialog. Any
    ''' exception raised inside is shown in a message box at the end rather than passed to the
    ''' caller.
    ''' </summary>
    Public Overloads Shared Sub Write(ByVal myException As Exception, ByVal sRoutine As String, ByVal sPluginName As String, ByVal sPluginVersion As String, sEmailFromAddress As String, sFromFullName As String)
        Try
            ' Order matters: level 3 is checked last so DisplayErrors.txt wins when both marker
            ' files exist.
            LogErrorLevel = 0
            If System.IO.File.Exists(LogErrorFileName) Then LogErrorLevel = 2
            If System.IO.File.Exists(DisplayErrorsFileName) Then LogErrorLevel = 3

            ' With neither marker file present, nothing is formatted, logged or shown.
            If LogErrorLevel = 0 Then Exit Sub
            ' Nothing and empty sender values both fall back to the default, so the mail body
            ' always has a FROM and EMAIL line.
            If sEmailFromAddress Is Nothing Then sEmailFromAddress = "plugin@vendor.example"
            If sEmailFromAddress = String.Empty Then sEmailFromAddress = "plugin@vendor.example"
            If sFromFullName Is Nothing Then sFromFullName = "plugin@vendor.example"
            If sFromFullName = String.Empty Then sFromFullName = "plugin@vendor.example"

            ' The European text goes into the mail body and the capitals text goes to the log file
            ' and dialog.
            Dim sEuropeanExcep As String = String.Empty
            Dim sAMERICAN_EXCEP_CAPS As String = String.Empty

            Try
                Dim sEuropeanStackTrace As String = String.Empty
                Dim sEmailSubject As String = String.Empty
                Dim sDateTime As String = String.Empty
                ' An exception that was created but never thrown has no stack trace or target
                ' site. In that case, or when Source is missing, the fields that would dereference
                ' them are left blank.
                If myException.TargetSite Is Nothing Or myException.Source Is Nothing Or myException.StackTrace Is Nothing Then
                    sAMERICAN_EXCEP_CAPS = "ROUTINE:       " & sRoutine & Environment.NewLine & _
                                            "TARGET:        " & Environment.NewLine & _
                                            "TYPE:          " & myException.GetType.ToString() & Environment.NewLine & _
                                            "MESSAGE:       " & myException.Message & Environment.NewLine & _
                                            "SOURCE :       " & Environment.NewLine & _
                                            "PLUGIN:        " & sPluginName & Environment.NewLine & _
                                            "VERSION:       " & sPluginVersion & Environment.NewLine & _
                                            "ACT:           " & ParentAssembly.GetName.Version.ToString() & Environment.NewLine & _
                                            "SOURCE:        " & Environment.NewLine & _
                                            "VERSION:       " & Environment.NewLine & _
                                            "STACK:         " & Environment.NewLine & Environment.NewLine & _
                                            "TIME:          " & Now.ToString() & Environment.NewLine & _
                                            "ACT NAME:      " & ParentAssembly.FullName & Environment.NewLine & _
                                            "MACHINE        " & GetMachineName() & Environment.NewLine & _
                                            "IP             " & GetCurrentIP() & Environment.NewLine & _
                                            "USER           " & GetUserIdentity() & Environment.NewLine & Environment.NewLine & _
                                            "%0A" & EnhancedStackTrace() & Environment.NewLine & Environment.NewLine & _
                                            "ExceptionToString:" & ExceptionToString(myException) & Environment.NewLine

                    ' Each line after the first is prefixed with "%0A" so it still breaks where
                    ' mail handling drops real line breaks. OpenEmail removes these markers again
                    ' on its mailto path.
                    sEuropeanExcep = "ROUTINE:       " & sRoutine & Environment.NewLine & _
                                         "%0ATARGET:        " & Environment.NewLine & _
                                         "%0ATYPE:          " & myException.GetType.ToString() & Environment.NewLine & _
                                         "%0AMESSAGE:       " & myException.Message & Environment.NewLine & _
                                         "%0ASOURCE :       " & Environment.NewLine & _
                                         "%0APLUGIN:        " & sPluginName & Environment.NewLine & _
                                         "%0APLUGIN:        " & sPluginName & Environment.NewLine & _
                                         "%0AVERSION:       " & sPluginVersion & Environment.NewLine & _
                                         "%0AACT:           " & ParentAssembly.GetName.Version.ToString() & Environment.NewLine & _
                                         "%0ASOURCE:        " & Environment.NewLine & _
                                         "%0AVERSION:       " & Environment.NewLine & _
                                         "%0ASTACK:         " & Environment.NewLine & _
                                         "%0A" & Environment.NewLine & _
                                         "%0ATIME:          " & Now.ToString() & Environment.NewLine & _
                                         "%0AACT NAME:      " & ParentAssembly.FullName & Environment.NewLine & _
                                         "%0AMACHINE        " & GetMachineName() & Environment.NewLine & _
                                         "%0AIP             " & GetCurrentIP() & Environment.NewLine & _
                                         "%0AUSER           " & GetUserIdentity() & Environment.NewLine & _
                                         "%0A" & Environment.NewLine & _
                                         "%0A" & EnhancedStackTrace() & Environment.NewLine & Environment.NewLine & _
                                         "%0AExceptionToString:" & ExceptionToString(myException) & Environment.NewLine
                Else
                    ' All three properties are present here, so the target name, the source, the
                    ' file version of the module holding the target method and the trimmed stack
                    ' trace are filled in.
                    sAMERICAN_EXCEP_CAPS = "ROUTINE:       " & sRoutine & Environment.NewLine & _
                        "TARGET:        " & myException.TargetSite.Name & Environment.NewLine & _
                        "TYPE:          " & myException.GetType.ToString() & Environment.NewLine & _
                        "MESSAGE:       " & myException.Message & Environment.NewLine & _
                        "SOURCE :       " & myException.Source & Environment.NewLine & _
                        "PLUGIN:        " & sPluginName & Environment.NewLine & _
                        "VERSION:       " & sPluginVersion & Environment.NewLine & _
                        "ACT:           " & ParentAssembly.GetName.Version.ToString() & Environment.NewLine & _
                        "SOURCE:        " & myException.Source & Environment.NewLine & _
                        "VERSION:       " & System.Diagnostics.FileVersionInfo.GetVersionInfo( _
                        (myException.TargetSite.Module.FullyQualifiedName)).FileVersion.ToString() & Environment.NewLine & _
                        "STACK:         " & myException.StackTrace.Trim() & Environment.NewLine & Environment.NewLine & _
                        "TIME:          " & Now.ToString() & Environment.NewLine & _
                        "ACT NAME:      " & ParentAssembly.FullName & Environment.NewLine & _
                        "MACHINE        " & GetMachineName() & Environment.NewLine & _
                        "IP             " & GetCurrentIP() & Environment.NewLine & _
                        "USER           " & GetUserIdentity() & Environment.NewLine & Environment.NewLine & _
                        "%0A" & EnhancedStackTrace() & Environment.NewLine & Environment.NewLine & _
                        "ExceptionToString:" & ExceptionToString(myException) & Environment.NewLine

                    ' Mail copy of the report above, with the same "%0A" line prefixes as in the
                    ' blank-field branch.
                    sEuropeanExcep = "ROUTINE:       " & sRoutine & Environment.NewLine & _
                        "%0ATARGET:        " & myException.TargetSite.Name & Environment.NewLine & _
                        "%0ATYPE:          " & myException.GetType.ToString() & Environment.NewLine & _
                        "%0AMESSAGE:       " & myException.Message & Environment.NewLine & _
                        "%0ASOURCE :       " & myException.Source & Environment.NewLine & _
                        "%0APLUGIN:        " & sPluginName & Environment.NewLine & _
                        "%0APLUGIN:        " & sPluginName & Environment.NewLine & _
                        "%0AVERSION:       " & sPluginVersion & Environment.NewLine & _
                        "%0AACT:           " & ParentAssembly.GetName.Version.ToString() & Environment.NewLine & _
                        "%0ASOURCE:        " & myException.Source & Environment.NewLine & _
                        "%0AVERSION:       " & System.Diagnostics.FileVersionInfo.GetVersionInfo( _
                        (myException.TargetSite.Module.FullyQualifiedName)).FileVersion.ToString() & Environment.NewLine & _
                        "%0ASTACK:         " & myException.StackTrace.Trim() & Environment.NewLine & _
                        "%0A" & Environment.NewLine & _
                        "%0ATIME:          " & Now.ToString() & Environment.NewLine & _
                        "%0AACT NAME:      " & ParentAssembly.FullName & Environment.NewLine & _
                        "%0AMACHINE        " & GetMachineName() & Environment.NewLine & _
                        "%0AIP             " & GetCurrentIP() & Environment.NewLine & _
                        "%0AUSER           " & GetUserIdentity() & Environment.NewLine & _
                        "%0A" & Environment.NewLine & _
                        "%0A" & EnhancedStackTrace() & Environment.NewLine & Environment.NewLine & _
                        "%0AExceptionToString:" & ExceptionToString(myException) & Environment.NewLine
                End If

            Catch ex As Exception
                ' Any failure while formatting, for example inside GetVersionInfo, replaces the
                ' log and e-mail text with the exception chain and the current call stack.
                sAMERICAN_EXCEP_CAPS = "ROUTINE:       " & sRoutine & Environment.NewLine & ExceptionToString(myException) & EnhancedStackTrace()
                ' Both copies become identical on this path, so the mail body then has no "%0A"
                ' markers apart from those inside EnhancedStackTrace's output.
                sEuropeanExcep = sAMERICAN_EXCEP_CAPS
            End Try

            Try
                ' Append mode creates the file if it is missing. If the folder does not exist or
                ' the file cannot be opened, the exception is swallowed below and the dialog step
                ' still runs.
                Dim fs As New FileStream(sErrorLogFileName, FileMode.Append, FileAccess.Write)
                Dim s As New StreamWriter(fs)
                ' Moves to the end before writing, so the report lands after existing content.
                s.BaseStream.Seek(0, SeekOrigin.End) 'Goto End of file 
                s.WriteLine("-------------------------------------------")
                s.WriteLine(sAMERICAN_EXCEP_CAPS)
                s.Close()
            Catch ex As Exception
            End Try

            ' Level 2 stops after the log write; only level 3 shows the dialog.
            If LogErrorLevel = 3 Then
                ' Using disposes the dialog after ShowDialog returns and the chosen action has
                ' run.
                Using objResponse As New frmError

                    If myException.Source Is Nothing Then
                        objResponse.Text = "Unanticipated Anomaly" & " -" & "Gallanex Computing"
                    Else
                        ' The dialog title names the exception's source when one is set; otherwise
                        ' it uses a fixed company name.
                        objResponse.Text = "Unanticipated Anomaly" & " -" & myException.Source
                    End If
                    ' The text boxes are filled from the same exception fields as the report, with
                    ' blanks wherever a field is Nothing.
                    objResponse.txtRoutine.Text = sRoutine & " threw an error!"
                    If myException.TargetSite Is Nothing Then
                        objResponse.txtTarget.Text = ""
                    Else
                        objResponse.txtTarget.Text = myException.TargetSite.Name
                    End If

                    objResponse.txtType.Text = myException.GetType.ToString()
                    If myException.Message Is Nothing Then
                        objResponse.txtMessage.Text = ""
                    Else
                        objResponse.txtMessage.Text = myException.Message
                        objResponse.txtMessage2.Text = myException.Message
                    End If

                    If myException.Source Is Nothing Then
                        objResponse.txtSource.Text = ""
                    Else
                        objResponse.txtSource.Text = CStr(IIf(myException.Source Is Nothing, _
                                                        "Gallanex Computing", myException.Source))

                    End If

                    If sAMERICAN_EXCEP_CAPS Is Nothing Then
                        objResponse.TextBox1.Text = ""
                    Else
                        objResponse.TextBox1.Text = sAMERICAN_EXCEP_CAPS
                    End If

                    objResponse.ShowDialog()
                    ' The dialog's result is compared as text: "BREAK" stops in an attached
                    ' debugger, and "EMAIL" builds a mail report.
                    If objResponse.returnValue.ToString() = "BREAK" Then
                        Debugger.Break()
                    End If
                    If objResponse.returnValue.ToString() = "EMAIL" Then
                        Try
                            ' Five parts, at indexes 0 to 4. Month and day are zero-padded to two
                            ' digits; the year is already four digits, so its padding changes
                            ' nothing. The minutes of the day are rounded. For example, month 3,
                            ' day 5 at 14:30:40 give "03", "05", the year, ":" and "871" (870.67
                            ' rounded).
                            Dim SaveFileNames(4) As String
                            SaveFileNames(0) = Now.Month.ToString.PadLeft(2, CType("0", Char))
                            SaveFileNames(1) = Now.Day.ToString.PadLeft(2, CType("0", Char))
                            SaveFileNames(2) = Now.Year.ToString.PadLeft(2, CType("0", Char))
                            SaveFileNames(3) = ":"
                            SaveFileNames(4) = Math.Round(System.DateTime.Now.TimeOfDay.TotalMinutes).ToString()

                            Dim sEmailSubject As String = String.Concat(SaveFileNames)


                            'If a user can be identified for an error then the developer can share the specific danger
                            'Otherwise the developer must go through testing to identify the route of the particular error with the particular data

                            sEuropeanExcep = "email:       " & objResponse.txtContactEmail.Text & Environment.NewLine & _
                            "%0Aphone:        " & objResponse.txtContactPhome.Text & Environment.NewLine & _
                            Environment.NewLine & "%0A" & sEuropeanExcep

                            Dim emailToAddr As String = "exceptions@vendor.example"

                            ' A Nothing Source joins as an empty string here, leaving the subject
                            ' ending in " - ".
                            Dim emailSubject As String = sEmailSubject & " - " & myException.Source

                            ' The sender name and address come first in the body, followed by the
                            ' contact lines and the report.
                            Dim emailBody As String = "FROM:          " & sFromFullName & Environment.NewLine & _
                            "%0AEMAIL:         " & sEmailFromAddress & Environment.NewLine & _
                            "%0A" & sEuropeanExcep 'Had trouble with & mark earlier

                            ' The Boolean result is not checked. A failure to open any mail client
                            ' only shows up as an exception caught below.
                            OpenEmail(emailToAddr, emailSubject, emailBody)

                        Catch ex As Exception
                            ' Only failures while building or sending the mail reach this message.
                            ' The dialog and the log write are already done.
                            MessageBox.Show("Email failed to send:" & Environment.NewLine & Environment.NewLine & ex.Message, "Gallanex", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End Using
            End If
        Catch eX As Exception
            MessageBox.Show(eX.Message, "Impact Debugger", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Shared Function OpenEmail(ByVal EmailAddress As String, _
                              ByVal Subject As String, ByVal Body As String) As Boolean
        '**************************************************************'
        'Purpose:   Will attempt to open the email client and populate
        '           it with available variables.  If the client is not
        '           available then it will attempt to open in browser.
        'Inputs:    EmailAddress as a String, can be null
        '           Subject as a String, can be null
        '           Body as a string, can be null
        'Returns:   True if email client available, false if not
        'Effects:   Attempts to open the mail client
        'Note:      Body text with carriage returns does not work well
        '   when opening in the browser.
        '**************************************************************'
        Dim IsEmail As Boolean = True
        ' Stays False until Outlook has displayed the message. Every failure before that point
        ' goes to the mailto path instead.
        Dim EmailAppOpen As Boolean
        Try
            ' Creating the Outlook application object starts or attaches to Outlook through COM.
            ' If Outlook is not installed or registered, this throws and control moves to the
            ' mailto fallback.
            Dim outlookApp As New Outlook.Application
            Dim outlookMsg As Outlook.MailItem

            outlookMsg = CType(outlookApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            outlookMsg.To = EmailAddress
            outlookMsg.CC = String.Empty
            outlookMsg.Subject = Subject
            ' Plain format keeps the report text, including its literal "%0A" markers, from being
            ' read as HTML.
            outlookMsg.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            outlookMsg.Body = Body
            ' Display opens the message for the user to review and send; nothing is sent
            ' automatically.
            outlookMsg.Display()
            EmailAppOpen = True

        Catch exOpen1 As Exception
            ' The URL is built as mailto:address?subject=...&body=.... Subject and body are
            ' percent-encoded; the body's %0A markers are dropped and its own line breaks kept.
            Dim emailStr As String
            emailStr = EmailAddress
            emailStr = "mailto:" & emailStr
            emailStr = emailStr & ("?subject=" & Uri.EscapeDataString(If(Subject, "")))
            emailStr = emailStr & "&"
            emailStr = emailStr & ("body=" & Uri.EscapeDataString(If(Body, "").Replace("%0A", "")))
            Try
                ' Process.Start hands the mailto URL to the shell, which opens the registered mail
                ' handler. Only an exception from that call makes the result False.
                System.Diagnostics.Process.Start(emailStr)
            Catch exOpen2 As Exception
                IsEmail = False
            End Try
            ' On the fallback path the result is whether the shell accepted the mailto URL, not
            ' whether Outlook opened.
            Return IsEmail
        End Try
        Return EmailAppOpen
    End Function
#End Region


#Region " Header functions "
    ''' <summary>
    ''' Reads the current application domain's friendly name. An exception is turned into its
    ''' message as the result.
    ''' </summary>
    Private Shared Function GetAppDomain() As String
        Try
            Dim domainname As String = AppDomain.CurrentDomain.FriendlyName
        Catch e As Exception
            Return e.Message
        End Try
    End Function 'GetAppDomain

    ''' <summary>
    ''' Any failure to read the machine name is returned as the exception's message, so the report
    ''' still gets a MACHINE line.
    ''' </summary>
    Private Shared Function GetMachineName() As String
        Try
            Dim result As String = Environment.MachineName
            Return result
        Catch e As Exception
            Return e.Message
        End Try

    End Function 'GetMachineName

    Private Shared Function GetCurrentIP() As String
        Try
            ' Takes the first address the local host name resolves to, which may be IPv6 or IPv4
            ' depending on the resolver's order.
            Dim ipAddress As String = Dns.GetHostEntry(Dns.GetHostName()).AddressList(0).ToString()
            Return ipAddress
        Catch

            ' Any resolution failure reports the loopback address instead of throwing into the
            ' report builder.
            Return "127.0.0.1"
        End Try
    End Function 'GetCurrentIP

    ''' <summary>
    ''' Prefers the Windows account name. An empty result, which also happens when that lookup
    ''' throws, falls back to the environment's domain and user name.
    ''' </summary>
    Private Shared Function GetUserIdentity() As String
        Dim result As String = CurrentWindowsIdentity()
        If result = "" Then
            result = CurrentEnvironmentIdentity()
        End If
        Return result
    End Function 'GetUserIdentity

    Private Shared Function CurrentWindowsIdentity() As String
        Try
            Dim userIdentity As String = WindowsIdentity.GetCurrent().Name
            Return userIdentity
        Catch
            Return ""
        End Try
    End Function 'CurrentWindowsIdentity

    Private Shared Function CurrentEnvironmentIdentity() As String
        Try
            Dim userIdentity As String = Environment.UserDomainName & "\" & Environment.UserName
            Return userIdentity
        Catch

            Return ""
        End Try
    End Function 'CurrentEnvironmentIdentity
#End Region

#Region " Assembly functions "
    ''' <summary>
    ''' Resolved once and cached in _objParentAssembly. The entry assembly is used when there is
    ''' one; when the process has no managed entry point, the calling assembly is used instead.
    ''' </summary>
    Private Shared Function ParentAssembly() As Assembly

        If _objParentAssembly Is Nothing Then

            If Assembly.GetEntryAssembly Is Nothing Then
                _objParentAssembly = Assembly.GetCallingAssembly

            Else
                _objParentAssembly = Assembly.GetEntryAssembly
            End If
        End If
        Return _objParentAssembly
    End Function

    ''' <summary>
    ''' Derives a build time from the version numbers: Build counts days after 1 January 2000 and
    ''' Revision counts two-second steps. For example, Build 3000 and Revision 21600 give that base
    ''' plus 3000 days and 43200 seconds, which is 12 hours. Passing True for blnForceFileDate uses
    ''' the assembly file's last write time instead.
    ''' </summary>
    Private Shared Function AssemblyBuildDate(ByVal objAssembly As Assembly, _
        Optional ByVal blnForceFileDate As Boolean = False) As DateTime
        Try
            Dim objVersion As Version = objAssembly.GetName.Version
            Dim dtResult As DateTime

            If blnForceFileDate Then
                dtResult = AssemblyFileTime(objAssembly)

            Else
                dtResult = CType("01/01/2000", DateTime) _
                        .AddDays(objVersion.Build) _
                        .AddSeconds(objVersion.Revision * 2)

                ' Adds an hour when daylight saving time is in force now, which is judged by the
                ' current date rather than the build date.
                If TimeZone.IsDaylightSavingTime(DateTime.Now, TimeZone.CurrentTimeZone.GetDaylightChanges(DateTime.Now.Year)) Then
                    dtResult = dtResult.AddHours(1)
                End If

                ' A future result, a Build below 730 (about two years of days) or a zero Revision
                ' marks the version-based date as unusable, so the file time is used instead.
                If dtResult > DateTime.Now Or objVersion.Build < 730 Or objVersion.Revision = 0 Then
                    dtResult = AssemblyFileTime(objAssembly)
                End If
            End If
            Return dtResult
        Catch
            ' Any failure, such as a Nothing assembly, gives a fixed 1900 date rather than an
            ' exception.
            Return DateTime.Parse("01/01/1900")
        End Try
    End Function

    ''' <summary>
    ''' Returns DateTime.MaxValue when the location cannot be read. That value is returned as is
    ''' even when called from AssemblyBuildDate.
    ''' </summary>
    Private Shared Function AssemblyFileTime(ByVal objAssembly As Assembly) As DateTime
        Try
            Return File.GetLastWriteTime(objAssembly.Location)
            'Last Date Modified

        Catch
            Return DateTime.MaxValue
        End Try
    End Function
#End Region

#Region " Stack Trace functions "
    ''' <summary>
    ''' Formats one frame as an indented "Namespace.Type.Method(name As Type, ...)" line followed by
    ''' a location line. Any exception, including a Nothing frame or a method with no declaring
    ''' type, returns the fixed fallback text instead.
    ''' </summary>
    Private Shared Function StackFrameToString(ByVal sf As StackFrame) As String
        Try
            Dim sb As New StringBuilder
            With sb
                Dim intParam As Integer
                Dim mi As MemberInfo = sf.GetMethod

                ' Build the method name
                .Append("   ")
                .Append(mi.DeclaringType.Namespace)
                .Append(".")
                .Append(mi.DeclaringType.Name)
                .Append(".")
                .Append(mi.Name)

                ' Build the parameter list
                Dim objParameters() As ParameterInfo = sf.GetMethod.GetParameters()
                .Append("(")
                intParam = 0

                ' The counter only controls the separator, so "a As Int32, b As String" gets a
                ' comma before every parameter except the first.
                For Each objParameter As ParameterInfo In objParameters
                    intParam += 1
                    If intParam > 1 Then .Append(", ")
                    .Append(objParameter.Name)
                    .Append(" As ")
                    .Append(objParameter.ParameterType.Name)
                Next

                .Append(")")
                .Append(Environment.NewLine)

                ' Add the source information
                .Append("       ")
                ' With no source file name, which is usual without a PDB, the entry assembly's
                ' file name and the native offset are shown instead of a line and column.
                If sf.GetFileName Is Nothing OrElse sf.GetFileName.Length = 0 Then
                    .Append(Path.GetFileName(ParentAssembly.CodeBase))
                    ' Native code offset is always available

                    .Append(": N ")
                    ' The format pads to at least five digits, so a native offset of 42 prints as
                    ' "00042".
                    .Append(String.Format("{0:#00000}", sf.GetNativeOffset))
                Else
                    .Append(Path.GetFileName(sf.GetFileName))
                    ' Filename, line number, and column are available only when source is available
                    ' And if PDB file is present and contains source information

                    .Append(": line ")
                    .Append(String.Format("{0:#0000}", sf.GetFileLineNumber))
                    .Append(", col ")
                    .Append(String.Format("{0:#00}", sf.GetFileColumnNumber))

                    ' The IL offset is added only when the runtime reports one.
                    If sf.GetILOffset <> StackFrame.OFFSET_UNKNOWN Then
                        ' IL is only available when the code is NOT JITed (debug builds)

                        .Append(", IL ")
                        .Append(String.Format("{0:#0000}", sf.GetILOffset))
                    End If
                End If

                .Append(Environment.NewLine)
            End With

            Return sb.ToString

        Catch
            Return "StackFrameToString:StackFrame=Nothing"
        End Try
    End Function 'StackFrameToString

    ''' <summary>
    ''' Lists every frame of the given trace between a header and a trailing "%0A" marker. Frames
    ''' whose declaring type name contains strSkipClassName are left out, but their index is still
    ''' counted. Any exception while walking the frames replaces the whole result with a fixed text.
    ''' </summary>
    Private Shared Function EnhancedStackTrace(ByVal objStackTrace As StackTrace, _
        Optional ByVal strSkipClassName As String = "") As String

        Dim sb As New StringBuilder

        Try
            sb.Append(Environment.NewLine)
            sb.Append("---- Stack Trace ----" & "%0A")
            sb.Append(Environment.NewLine)

            For intFrame As Integer = 0 To objStackTrace.FrameCount - 1
                Dim sf As StackFrame = objStackTrace.GetFrame(intFrame)
                Dim mi As MemberInfo = sf.GetMethod

                ' The empty Then branch is the skip: matching frames produce no output. An empty
                ' skip name keeps every frame.
                If strSkipClassName <> "" AndAlso mi.DeclaringType.Name.IndexOf(strSkipClassName) > -1 Then
                Else
                    ' Each entry reads "%0A Stack:n: " followed by StackFrameToString's text. For
                    ' example, frame 2 starts "%0A Stack:2: ".
                    sb.Append("%0A Stack:" & intFrame.ToString() & ": " & StackFrameToString(sf))
                End If
            Next

            sb.Append(Environment.NewLine & "%0A")
            Return sb.ToString

        Catch
            Return "EnhancedStackTrace:objStackTrace"
        End Try
    End Function 'EnhancedStackTrace

    ''' <summary>
    ''' The trace is built from the exception itself with file information requested, so it covers
    ''' the frames the exception passed through rather than the logger's own call stack.
    ''' </summary>
    Private Shared Function EnhancedStackTrace(ByVal objException As Exception) As String
        Try
            Dim objStackTrace As New StackTrace(objException, True)
            Return EnhancedStackTrace(objStackTrace)
        Catch
            Return "EnhancedStackTrace:objException:Unknown"
        End Try
    End Function 'EnhancedStackTrace

    ''' <summary>
    ''' Captures the current thread's stack, including this class's own frames. It asks the overload
    ''' above to drop frames whose type name contains "ExceptionManager".
    ''' </summary>
    Private Shared Function EnhancedStackTrace() As String
        Try
            Dim objStackTrace As New StackTrace(True)
            Return EnhancedStackTrace(objStackTrace, "ExceptionManager")
        Catch
            Return "EnhancedStackTrace:Unknown"
        End Try
    End Function 'EnhancedStackTrace
#End Region

#Region " Public Overloads... "
    ' Loops through chain of exceptions to retrieve detailed information.
    Friend Overloads Shared Function ExceptionToString(ByVal objException As Exception) As String

        ' Works recursively, so the innermost exception is written first. For A wrapping B, the
        ' output is "(Inner Exception)", B's details, "(Outer Exception)" and then A's details.
        Dim sb As StringBuilder

        Try
            sb = New StringBuilder

            If Not objException.InnerException Is Nothing Then
                With sb
                    .Append("(Inner Exception)")
                    .Append(Environment.NewLine)
                    .Append(ExceptionToString(objException.InnerException))
                    .Append(Environment.NewLine)
                    .Append("(Outer Exception)")
                    .Append(Environment.NewLine)
                End With
            End If

            With sb
                .Append("Exception Source:      ")
                ' Each field has its own Try, so a failing property writes that exception's
                ' message in its place and the remaining fields are still written.
                Try
                    .Append(objException.Source)
                Catch exNested As Exception
                    .Append(exNested.Message)
                End Try
                .Append(Environment.NewLine)

                .Append("Exception Type:        ")
                Try
                    .Append(objException.GetType.FullName)
                Catch exNested As Exception
                    .Append(exNested.Message)
                End Try
                .Append(Environment.NewLine)

                .Append("Exception Message:     ")
                Try
                    .Append(objException.Message)
                Catch exNested As Exception
                    .Append(exNested.Message)
                End Try
                .Append(Environment.NewLine)

                .Append("Exception Target Site: ")
                Try
                    ' A never-thrown exception has no target site. The NullReferenceException
                    ' message is then written in place of the name.
                    .Append(objException.TargetSite.Name)

                Catch exNested As Exception
                    .Append(exNested.Message)
                End Try
                .Append(Environment.NewLine)
                Try
                    ' Appends the stack trace of this exception only. Inner exceptions get their
                    ' own trace through the recursive call above.
                    Dim enhancedStackTrace_1 As String = EnhancedStackTrace(objException)
                    .Append(enhancedStackTrace_1)
                Catch exNested As Exception
                    .Append(exNested.Message)
                End Try
                .Append(Environment.NewLine)
            End With

            Return sb.ToString

        Catch
            ' Reached when the exception passed in is Nothing, or when a failure happens outside
            ' the per-field handlers.
            Return "ExceptionToString:Nothing"
        End Try
    End Function 'ExceptionToString
#End Region

End Class
