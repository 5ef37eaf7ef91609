' Records exceptions to a text log in the support folder under the preference path and, when a
' marker file is present, shows them in a dialog. The short Write overloads pass defaults to the
' six-argument Write. That Write checks the DisplayErrors marker, builds a report from the
' exception, the entry assembly, the machine, IP address, user and reflected stack traces, appends
' it to the log, and may open frmError. Shared state is LogErrorLevel, which is reset on every
' Write and MessageBox call, and the cached parent assembly. DeleteLogFile moves the current log
' into a single backup, and the private helpers only produce text for the report.
Imports System.IO
Imports System.Net

Public NotInheritable Class LogError

    ''' <summary>
    ''' Filled on the first ParentAssembly call and then kept for the life of the process, so the
    ''' first result decides every later report.
    ''' </summary>
    Private Shared _objParentAssembly As System.Reflection.Assembly = Nothing
    ''' <summary>
    ''' Computed once when the type initializes, so a later change to the preference path does not
    ''' move the log; the file-name properties below are recomputed on every read instead.
    ''' </summary>
    Friend Shared sErrorLogFileName As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\GallanexErrorLog.txt"
    ''' <summary>
    ''' Backup written by DeleteLogFile; only one older generation is kept, because each rotation
    ''' deletes this file first.
    ''' </summary>
    Friend Shared sErrorLogFileName2 As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\GallanexErrorLog2.txt"

    ''' <summary>
    ''' Only 0 and 2 are assigned here: 0 makes Write stop after the read-only check, and 2 makes it
    ''' log the report and show it.
    ''' </summary>
    Friend Shared LogErrorLevel As Integer = 0

    ''' <summary>
    ''' Builds the path again on every read, so it follows the current preference path.
    ''' </summary>
    Public Shared ReadOnly Property LogErrorFileName() As String
        Get
            Return GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\LogErrors.txt"
        End Get
    End Property

    Public Shared ReadOnly Property SafeModeFileName() As String
        Get
            Return GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\SafeMode.txt"
        End Get
    End Property

    ''' <summary>
    ''' Only whether this file exists matters, never what it contains; its presence turns on logging
    ''' and dialogs in Write and message boxes in MessageBox.
    ''' </summary>
    Public Shared ReadOnly Property DisplayErrorsFileName() As String
        Get
            Return GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\DisplayErrors.txt"
        End Get
    End Property

    ''' <summary>
    ''' The exception's Source is passed as both plugin name and plugin version; Convert.ToString
    ''' turns a Nothing Source into an empty string.
    ''' </summary>
    Public Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String)

        If myException IsNot Nothing Then
            ' A Nothing exception takes the other branch; if the marker file exists, the
            ' six-argument Write then ends in its error-building fallback and its outer message
            ' box.
            Write(myException, sDescription, Convert.ToString(myException.Source), Convert.ToString(myException.Source), "support@vendor.example", "")
        Else
            Write(myException, sDescription, "", "", "support@vendor.example", "")
        End If

    End Sub
    Public Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String, ByVal sPluginName As String, ByVal sPluginVersion As String)
        Write(myException, sDescription, sPluginName, sPluginVersion, "support@vendor.example", "")
    End Sub
    ''' <summary>
    ''' Rotates the log only when the main log exists: it deletes the backup, copies the main log to
    ''' the backup, then deletes the main log. Any exception is swallowed, so a failed copy leaves
    ''' the main log in place.
    ''' </summary>
    Public Shared Sub DeleteLogFile()

        Try
            If File.Exists(sErrorLogFileName) Then

                If File.Exists(sErrorLogFileName2) Then
                    File.Delete(sErrorLogFileName2)
                End If
                ' File.Copy without overwrite throws when the target exists, so the backup must be
                ' gone before the copy runs.
                If File.Exists(sErrorLogFileName2) = False And File.Exists(sErrorLogFileName) Then
                    File.Copy(sErrorLogFileName, sErrorLogFileName2)
                End If
                If File.Exists(sErrorLogFileName) Then
                    File.Delete(sErrorLogFileName)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows only the exception's message, and only when the DisplayErrors marker exists; in that
    ''' case myException must not be Nothing, because its Message is read.
    ''' </summary>
    Public Shared Sub MessageBox(ByVal myException As Exception, ByVal strCaption As String)

        ' Reset on each call, so creating or removing the marker file takes effect on the next
        ' call without a restart.
        LogErrorLevel = 0
        If File.Exists(DisplayErrorsFileName) = True Then
            LogErrorLevel = 2
        End If


        If LogErrorLevel = 2 Then

            System.Windows.Forms.MessageBox.Show(myException.Message _
                    , strCaption _
                    , Windows.Forms.MessageBoxButtons.OK _
                    , Windows.Forms.MessageBoxIcon.Exclamation _
                    , Windows.Forms.MessageBoxDefaultButton.Button1)

        End If

    End Sub
    ''' <summary>
    ''' Main logging path. The read-only box and the marker check come first, then the report text
    ''' is built, then it is appended to the log file and shown in frmError. Any failure not caught
    ''' inside is reported in a message box rather than passed to the caller.
    ''' </summary>
    Public Shared Sub Write(ByVal myException As Exception, _
                            ByVal sRoutine As String, _
                            ByVal sPluginName As String, _
                            ByVal sPluginVersion As String, _
                            ByVal sEmailFromAddress As String, _
                            ByVal sFromFullName As String)
        Try
            ' Reset on every call, so the level always reflects whether the marker file exists
            ' right now.
            LogErrorLevel = 0
            If File.Exists(DisplayErrorsFileName) = True Then
                LogErrorLevel = 2
            End If

            ' Access-denied errors always get this box, even when logging is off, because the
            ' check comes before the early return.
            If TypeOf myException Is System.UnauthorizedAccessException Then
                System.Windows.Forms.MessageBox.Show(myException.Message & vbCr & _
                                                    vbCr & _
                                                    "Check that the path is correct and/or the file is not marked ReadOnly.", _
                                                    "Error", Windows.Forms.MessageBoxButtons.OK, _
                                                    Windows.Forms.MessageBoxIcon.Error, _
                                                    Windows.Forms.MessageBoxDefaultButton.Button1)
            End If

            ' Without the DisplayErrors marker, nothing is written to the log and no dialog is
            ' shown.
            If LogErrorLevel = 0 Then Return

            If sEmailFromAddress Is Nothing Then sEmailFromAddress = "support@vendor.example"
            If sEmailFromAddress = String.Empty Then sEmailFromAddress = "support@vendor.example"
            If sFromFullName Is Nothing Then sFromFullName = "support@vendor.example"
            If sFromFullName = String.Empty Then sFromFullName = "support@vendor.example"

            Dim strLink As String = String.Empty
            Dim sBody As String = String.Empty
            Try
                Dim sSubject As String = String.Empty

                Dim sFrom As String = String.Empty
                Dim sMessage As String = String.Empty

                ' Or evaluates all three properties, and the blank-field branch is taken when any
                ' of them is Nothing. For example, a New Exception("x") passed in without ever
                ' being thrown has no TargetSite or StackTrace, so TARGET, SOURCE, VERSION and
                ' STACK stay empty.
                If myException.TargetSite Is Nothing Or myException.Source Is Nothing Or myException.StackTrace Is Nothing Then
                    ' The EnhancedStackTrace() call here records the current call stack of the
                    ' logging code. The exception's own throw path appears through
                    ' ExceptionToString, which traces each inner and outer exception.
                    sBody = "ROUTINE:       " & sRoutine & Environment.NewLine & _
                       "TARGET:        " & Environment.NewLine & _
                       "TYPE:          " & myException.GetType.ToString & Environment.NewLine & _
                       "MESSAGE:       " & myException.Message & Environment.NewLine & _
                       "SOURCE :       " & Environment.NewLine & _
                       "PLUGIN:        " & sPluginName & Environment.NewLine & _
                       "VERSION:       " & sPluginVersion & Environment.NewLine & _
                       "ACT:           " & ParentAssembly.GetName.Version.ToString() & Environment.NewLine & _
                       "SOURCE:        " & Environment.NewLine & _
                       "VERSION:       " & Environment.NewLine & _
                       "STACK:         " & Environment.NewLine & _
                       Environment.NewLine & _
                       "TIME:          " & DateAndTime.Now.ToString() & Environment.NewLine & _
                       "ACT NAME:      " & ParentAssembly.FullName() & Environment.NewLine & _
                       "MACHINE        " & GetMachineName() & Environment.NewLine & _
                       "IP             " & GetCurrentIP() & Environment.NewLine & _
                       "USER           " & GetUserIdentity() & Environment.NewLine & _
                       Environment.NewLine & _
                       "%0A" & EnhancedStackTrace() & Environment.NewLine & _
                       Environment.NewLine & _
                       "ExceptionToString:" & ExceptionToString(myException) & Environment.NewLine
                    ' Holds the same fields as sBody, with %0A markers before each label, which is
                    ' the form OpenEmail removes from a body.
                    strLink = "ROUTINE:       " & sRoutine & Environment.NewLine & _
                       "%0ATARGET:        " & Environment.NewLine & _
                       "%0ATYPE:          " & myException.GetType.ToString & Environment.NewLine & _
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
                       "%0ATIME:          " & DateAndTime.Now.ToString() & Environment.NewLine & _
                       "%0AACT NAME:      " & ParentAssembly.FullName() & Environment.NewLine & _
                       "%0AMACHINE        " & GetMachineName() & Environment.NewLine & _
                       "%0AIP             " & GetCurrentIP() & Environment.NewLine & _
                       "%0AUSER           " & GetUserIdentity() & Environment.NewLine & _
                       "%0A" & Environment.NewLine & _
                       "%0A" & EnhancedStackTrace() & Environment.NewLine & _
                       Environment.NewLine & _
                       "%0AExceptionToString:" & ExceptionToString(myException) & Environment.NewLine
                Else
                    ' Here every property is present. VERSION is the file version of the module
                    ' that declares the throwing method, so it can differ from the ACT version of
                    ' the entry assembly.
                    sBody = "ROUTINE:       " & sRoutine & Environment.NewLine & _
                       "TARGET:        " & myException.TargetSite.Name & Environment.NewLine & _
                       "TYPE:          " & myException.GetType.ToString & Environment.NewLine & _
                       "MESSAGE:       " & myException.Message & Environment.NewLine & _
                       "SOURCE :       " & myException.Source & Environment.NewLine & _
                       "PLUGIN:        " & sPluginName & Environment.NewLine & _
                       "VERSION:       " & sPluginVersion & Environment.NewLine & _
                       "ACT:           " & ParentAssembly.GetName.Version.ToString() & Environment.NewLine & _
                       "SOURCE:        " & myException.Source & Environment.NewLine & _
                       "VERSION:       " & FileVersionInfo.GetVersionInfo(myException.TargetSite.Module.FullyQualifiedName).FileVersion.ToString & Environment.NewLine & _
                       "STACK:         " & myException.StackTrace.Trim() & Environment.NewLine & _
                       Environment.NewLine & _
                       "TIME:          " & DateAndTime.Now.ToString() & Environment.NewLine & _
                       "ACT NAME:      " & ParentAssembly.FullName() & Environment.NewLine & _
                       "MACHINE        " & GetMachineName() & Environment.NewLine & _
                       "IP             " & GetCurrentIP() & Environment.NewLine & _
                       "USER           " & GetUserIdentity() & Environment.NewLine & _
                       Environment.NewLine & _
                       "%0A" & EnhancedStackTrace() & Environment.NewLine & _
                       Environment.NewLine & _
                       "ExceptionToString:" & ExceptionToString(myException) & Environment.NewLine

                    strLink = "ROUTINE:       " & sRoutine & Environment.NewLine & _
                       "%0ATARGET:        " & myException.TargetSite.Name & Environment.NewLine & _
                       "%0ATYPE:          " & myException.GetType.ToString & Environment.NewLine & _
                       "%0AMESSAGE:       " & myException.Message & Environment.NewLine & _
                       "%0ASOURCE :       " & myException.Source & Environment.NewLine & _
                       "%0APLUGIN:        " & sPluginName & Environment.NewLine & _
                       "%0APLUGIN:        " & sPluginName & Environment.NewLine & _
                       "%0AVERSION:       " & sPluginVersion & Environment.NewLine & _
                       "%0AACT:           " & ParentAssembly.GetName.Version.ToString() & Environment.NewLine & _
                       "%0ASOURCE:        " & myException.Source & Environment.NewLine & _
                       "%0AVERSION:       " & FileVersionInfo.GetVersionInfo(myException.TargetSite.Module.FullyQualifiedName).FileVersion.ToString & Environment.NewLine & _
                       "%0ASTACK:         " & myException.StackTrace.Trim() & Environment.NewLine & _
                       "%0A" & Environment.NewLine & _
                       "%0ATIME:          " & DateAndTime.Now.ToString() & Environment.NewLine & _
                       "%0AACT NAME:      " & ParentAssembly.FullName() & Environment.NewLine & _
                       "%0AMACHINE        " & GetMachineName() & Environment.NewLine & _
                       "%0AIP             " & GetCurrentIP() & Environment.NewLine & _
                       "%0AUSER           " & GetUserIdentity() & Environment.NewLine & _
                       "%0A" & Environment.NewLine & _
                       "%0A" & EnhancedStackTrace() & Environment.NewLine & _
                       Environment.NewLine & _
                       "%0AExceptionToString:" & ExceptionToString(myException) & Environment.NewLine

                End If
            Catch ex As Exception
                ' Any failure while building the text, including a Nothing exception reaching
                ' the line that checks TargetSite, leaves the exception chain and the current
                ' call stack as the log entry.
                sBody = "ROUTINE:       " & sRoutine & Environment.NewLine & ExceptionToString(myException) & EnhancedStackTrace()
            End Try


            ' FileMode.Append creates the file when it is missing. If the support folder itself is
            ' missing or the file is locked, the failure is swallowed, nothing is logged, and the
            ' dialog step still runs.
            Try
                Dim myStream As New FileStream(sErrorLogFileName, FileMode.Append, FileAccess.Write)

                Dim Writer As New StreamWriter(myStream)

                ' Move to the end of the file for appending
                Writer.BaseStream.Seek(0, SeekOrigin.End)
                ' A dashed separator starts each entry, so consecutive reports can be told apart
                ' in the appended file.
                Writer.WriteLine("-------------------------------------------")
                Writer.WriteLine(sBody)
                ' Close the writer and underlying file.
                Writer.Close()

            Catch ex As Exception

            End Try
            Try
                ' And evaluates both operands, so TargetSite is read even when the debug marker
                ' file is absent. A Nothing exception or TargetSite throws here, and the catch
                ' also sets level 2.
                If File.Exists("c:\GallanexDebug.txt") And myException.TargetSite.Name = "AddBatchToCache" Then
                    LogErrorLevel = 2
                End If
            Catch ex As Exception
                LogErrorLevel = 2
            End Try
            If LogErrorLevel = 2 Then

                ' The form is disposed at End Using, after ShowDialog returns and its returnValue
                ' has been read.
                Using myError As New frmError
                    ' A Nothing exception throws on this line, and control goes to the outer
                    ' catch, which shows that error in a message box.
                    If myException.Source Is Nothing Then
                        myError.Text = "Unanticipated Anomaly"
                        myError.lblHeader.Text = "Unanticipated Anomaly"
                    Else
                        myError.Text = myException.Source
                        myError.lblHeader.Text = "Unanticipated anomaly in " & sRoutine
                    End If

                    If myException.Message Is Nothing Then
                        myError.lblMessage1.Text = ""
                    Else
                        ' When TargetSite is Nothing, lblMessage1 keeps whatever text the form
                        ' already had.
                        If Not myException.TargetSite Is Nothing Then
                            myError.lblMessage1.Text = myException.TargetSite.Name
                        End If

                        myError.lblMessage2.Text = myException.Message
                    End If
                    If sBody Is Nothing Then
                        myError.TextBox1.Text = ""
                    Else
                        myError.TextBox1.Text = sBody
                    End If
                    myError.ShowDialog()

                    ' When the dialog's returnValue reads BREAK, execution stops in an attached
                    ' debugger at this point in the logging code.
                    If myError.returnValue.ToString = "BREAK" Then
                        Debugger.Break()
                    End If

                End Using
            End If

        Catch ex As Exception
            ' Catches errors from the read-only box, the dialog and the earlier steps, so the
            ' caller sees a message box instead of an exception.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Support Debugger", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    ''' <summary>
    ''' Tries the Outlook interop first and shows an unsent plain-text message. Any failure there,
    ''' such as a missing or failing mail application, falls through to a mailto link. The result is
    ''' True from the interop path, and otherwise reports whether the shell accepted the link.
    ''' </summary>
    Shared Function OpenEmail(ByVal EmailAddress As String, ByVal Subject As String, ByVal Body As String) As Boolean
        ' Function: OpenEmail: This function opens the default 
        '           email program with the given email address, 
        '           subject and message body
        ' returns:  A boolean value specifying if Sucessful
        Dim SucMsg As Boolean = True
        Try
            ' Instantiate Outlook Application ...
            Dim myOutlookApp As New Microsoft.Office.Interop.Outlook.Application
            Dim myMailItem As Microsoft.Office.Interop.Outlook.MailItem

            ' Create new Mail Item
            myMailItem = myOutlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            ' Set To address
            myMailItem.To = EmailAddress
            myMailItem.CC = String.Empty
            ' Set Subject
            myMailItem.Subject = Subject
            ' Set message format to Plain Text
            myMailItem.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
            ' Set message text
            myMailItem.Body = Body

            ' Display message on screen
            myMailItem.Display()
            ' Only reached after Display succeeds; every earlier failure goes to the mailto
            ' fallback.
            Return True

        Catch myException As Exception

            ' Create the mailto text with the To, Subject and Body 
            Dim MailTo As String = EmailAddress
            ' Example: an address of x, a subject of Crash and a body of a%0Ab produce
            ' mailto:x?subject=Crash&body=ab.
            MailTo = "mailto:" & MailTo
            ' Subject and body are percent-encoded, for example "mailto:x?subject=Crash&body=...";
            ' the body's %0A markers are dropped and its own line breaks kept.
            MailTo = MailTo & "?subject=" & Uri.EscapeDataString(If(Subject, ""))
            MailTo &= "&"
            MailTo = MailTo & "body=" & Uri.EscapeDataString(If(Body, "").Replace("%0A", ""))

            ' Open the message in the mail program ...
            Try
                ' Starting a mailto URI hands it to the registered mail handler; if none can be
                ' started, the call throws and the result becomes False.
                Process.Start(MailTo)
            Catch ex As Exception
                SucMsg = False
            End Try
            Return SucMsg
        End Try

    End Function 'OpenEmail

    Private Shared Function GetAppDomain() As String
        Try
            Dim s As String = AppDomain.CurrentDomain.FriendlyName
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function


    ''' <summary>
    ''' On failure, the exception's message takes the place of the name, so building the report
    ''' never stops at this field.
    ''' </summary>
    Private Shared Function GetMachineName() As String
        Try
            Dim sName As String = System.Environment.MachineName
            Return sName
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    Private Shared Function GetCurrentIP() As String
        Try
            Dim sHostname As String
            Dim sIPAddress As String

            sHostname = Dns.GetHostName
            ' Takes only the first address the resolver returns, which may be IPv4 or IPv6. An
            ' empty address list throws, and like any other failure it yields the loopback text.
            sIPAddress = Dns.GetHostEntry(sHostname).AddressList(0).ToString
            Return sIPAddress
        Catch ex As Exception
            Return "127.0.0.1"
        End Try

    End Function

    Private Shared Function GetUserIdentity() As String

        Dim userID As String = String.Empty

        userID = CurrentWindowsIdentity
        If userID = "" Then
            userID = CurrentEnvironmentIdentity()
        End If

        Return userID

    End Function

    Private Shared Function CurrentWindowsIdentity() As String

        Try
            Return System.Security.Principal.WindowsIdentity.GetCurrent.Name
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Private Shared Function CurrentEnvironmentIdentity() As String
        Try
            Return (System.Environment.UserDomainName & "\") & System.Environment.UserName

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses the entry assembly when there is one. Otherwise it takes the calling assembly, which is
    ''' this class's own assembly because only its own methods call this private function.
    ''' </summary>
    Private Shared Function ParentAssembly() As System.Reflection.Assembly

        If _objParentAssembly Is Nothing Then
            If System.Reflection.Assembly.GetEntryAssembly Is Nothing Then
                _objParentAssembly = System.Reflection.Assembly.GetCallingAssembly
            Else
                _objParentAssembly = System.Reflection.Assembly.GetEntryAssembly
            End If
        End If

        Return _objParentAssembly

    End Function

    ''' <summary>
    ''' Reads the build number as days after a fixed base date and the revision as two-second steps;
    ''' for example, Build 7000 with Revision 21600 gives 7000 days plus 43200 seconds, which is 12
    ''' hours.
    ''' </summary>
    Private Shared Function AssemblyBuildDate( _
        ByVal objAssembly As Reflection.Assembly, _
        Optional ByVal blnForceFileDate As Boolean = False) As DateTime

        Try
            Dim objVersion As Version = objAssembly.GetName.Version
            Dim dteBuild As DateTime

            If blnForceFileDate Then
                dteBuild = AssemblyFileTime(objAssembly)
            Else
                dteBuild = CDate("01/01/2000"). _
                            AddDays(objVersion.Build). _
                            AddSeconds(objVersion.Revision * 2)
                ' Adds an hour when the current moment falls in daylight saving time. The current
                ' moment is checked, not the build time.
                If TimeZone.IsDaylightSavingTime( _
                    DateTime.Now, _
                    TimeZone.CurrentTimeZone.GetDaylightChanges(DateTime.Now.Year)) Then
                    dteBuild = dteBuild.AddHours(1)
                End If

                ' Falls back to the file's last write time when the computed date is in the
                ' future, the Build is below 730, or the Revision is 0. Any failure returns a
                ' fixed early sentinel date.
                If dteBuild > DateTime.Now Or _
                    objVersion.Build < 730 Or _
                    objVersion.Revision = 0 Then
                    dteBuild = AssemblyFileTime(objAssembly)
                End If
            End If

            Return dteBuild
        Catch ex As Exception
            Return DateTime.Parse("01/01/1900")
        End Try

    End Function

    ''' <summary>
    ''' Returns DateTime.MaxValue when the assembly location cannot be read, for example when it is
    ''' empty.
    ''' </summary>
    Private Shared Function AssemblyFileTime( _
        ByVal objAssembly As Reflection.Assembly) As DateTime

        Try
            Return System.IO.File.GetLastWriteTime( _
                objAssembly.Location)

        Catch ex As Exception
            Return DateTime.MaxValue

        End Try

    End Function

    ''' <summary>
    ''' Formats one frame as two lines. The first is Namespace.Type.Method(name As Type, ...). The
    ''' second gives the source file with line, column and IL offset, or the assembly file with a
    ''' native offset when no file information exists. Errors inside the frame turn into fixed
    ''' marker strings.
    ''' </summary>
    Private Shared Function StackFrameToString( _
        ByVal sf As System.Diagnostics.StackFrame) As String

        ' The standard stack trace is awful. This turns it into
        ' something a little bit more reasonable
        Try
            If sf Is Nothing Then
                Return "StackFrameToString:FrameNull"
            Else
                Dim sb As New Text.StringBuilder

                Dim mb As Reflection.MethodBase = sf.GetMethod
                Dim typeName As String = "UnknownType"
                Dim namespaceName As String = ""
                ' A frame without a method or declaring type keeps the UnknownType placeholder and
                ' an empty namespace.
                If Not mb Is Nothing Then
                    If Not mb.DeclaringType Is Nothing Then
                        typeName = mb.DeclaringType.Name
                        namespaceName = mb.DeclaringType.Namespace
                    End If
                End If

                ' Build a string that contains the Namespace, the type, the method,
                ' and the arguments, if available
                sb.Append("   ")
                If Not String.IsNullOrEmpty(namespaceName) Then
                    sb.Append(namespaceName)
                    sb.Append(".")
                End If
                sb.Append(typeName)
                If Not mb Is Nothing Then
                    sb.Append(".")
                    sb.Append(mb.Name)
                End If
                If Not mb Is Nothing Then
                    Dim objParameters = mb.GetParameters()
                    sb.Append("(")
                    ' Only parameter names and type names are listed; argument values are not
                    ' available from a StackFrame.
                    For i As Integer = 0 To objParameters.Length - 1
                        If i > 0 Then
                            sb.Append(", ")
                        End If
                        sb.Append(objParameters(i).Name)
                        sb.Append(" As ")
                        sb.Append(objParameters(i).ParameterType.Name)
                    Next
                    sb.Append(")")
                End If
                sb.Append(Environment.NewLine)
                ' Now get the rest
                sb.Append("       ")
                ' File names exist only when symbol information was loaded and the trace was
                ' captured with file info; otherwise the frame is located by its native offset.
                If String.IsNullOrEmpty(sf.GetFileName) Then
                    If Not ParentAssembly() Is Nothing Then
                        ' CodeBase is a URI; Path.GetFileName keeps its last segment, such as the
                        ' assembly's file name.
                        sb.Append(Path.GetFileName(ParentAssembly.CodeBase))
                    Else
                        sb.Append("UnknownAssembly")
                    End If
                    sb.Append(": N ")
                    ' The format pads to at least five digits, so a native offset of 42 prints as
                    ' 00042.
                    sb.Append(String.Format("{0:#00000}", sf.GetNativeOffset))
                Else
                    sb.Append(Path.GetFileName(sf.GetFileName))
                    sb.Append(": line ")
                    sb.Append(String.Format("{0:#0000}", sf.GetFileLineNumber))
                    sb.Append(", col ")
                    sb.Append(String.Format("{0:#00}", sf.GetFileColumnNumber))
                    ' The IL offset is appended only when the runtime knows it.
                    If sf.GetILOffset <> System.Diagnostics.StackFrame.OFFSET_UNKNOWN Then
                        sb.Append(", IL ")
                        sb.Append(String.Format("{0:#0000}", sf.GetILOffset))
                    End If
                End If
                sb.Append(Environment.NewLine)
                Return sb.ToString

            End If
        Catch ex As Exception
            Return "StackFrameToString:StackFrameError"
        End Try

    End Function

    ''' <summary>
    ''' Lists each frame that has a method, skipping those whose declaring type name contains
    ''' strSkipClassName as a case-sensitive substring. The index i is the frame's original
    ''' position, so skipped frames leave gaps: if frames 0 to 2 are skipped, the first entry reads
    ''' Stack:3.
    ''' </summary>
    Private Shared Function EnhancedStackTrace( _
        ByVal objStackTrace As Diagnostics.StackTrace, _
        Optional ByVal strSkipClassName As String = "") As String
        Try
            Dim sb As New Text.StringBuilder

            sb.Append(Environment.NewLine)
            sb.Append("---- Stack Trace ----%0A")
            sb.Append(Environment.NewLine)
            ' With zero frames, the result is only the header and the closing markers.
            For i As Integer = 0 To objStackTrace.FrameCount - 1
                Dim sf As StackFrame = objStackTrace.GetFrame(i)
                Dim mi As Reflection.MemberInfo = sf.GetMethod

                If Not mi Is Nothing Then
                    Dim strTypeName As String = ""

                    If Not mi.DeclaringType Is Nothing Then
                        strTypeName = mi.DeclaringType.Name
                    End If

                    ' An empty skip name disables skipping, because every string contains the
                    ' empty string.
                    If strSkipClassName <> "" Then
                        If strTypeName.IndexOf(strSkipClassName) > -1 Then
                            Continue For
                        End If
                    End If
                    sb.Append("%0A Stack:" & i.ToString & ": " & StackFrameToString(sf))
                End If
            Next

            sb.Append(Environment.NewLine & "%0A")
            Return sb.ToString

        Catch ex As Exception
            Return "EnhancedStackTrace:objStackTrace"
        End Try

    End Function
    Private Shared Function EnhancedStackTrace( _
        ByVal objException As Exception) As String

        Try
            ' Passing True asks for file, line and column data. The frames are the exception's
            ' throw path, not the current call stack.
            Dim objStackTrace As New Diagnostics.StackTrace(objException, True)

            ' No skip name is passed, so every frame of the exception's path is kept.
            Return EnhancedStackTrace(objStackTrace)

        Catch ex As Exception
            Return "EnhancedStackTrace:objException:Unknown"

        End Try

    End Function
    ' this will skip anything in the stack called exceptionmanager to ensure the problem is reported from the user point as it could be light weght in embedded languages
    Private Shared Function EnhancedStackTrace() As String
        ' Captures the current thread's stack. Frames of LogError itself stay in the list, because
        ' its type name does not contain the skipped name.
        Try
            Dim objStackTrace As New Diagnostics.StackTrace(True)
            Return EnhancedStackTrace(objStackTrace, "ExceptionManager")
        Catch ex As Exception
            Return "EnhancedStackTrace:Unknown"
        End Try
    End Function

    ' Converts an Exception to a tab delimited string of properties
    Friend Shared Function ExceptionToString(ByVal objException As Exception) As String
        ' A Nothing argument throws when InnerException is read, and the function then returns the
        ' fixed ExceptionToString:Nothing text. Each property read has its own Try, so one failing
        ' getter puts its error message in that field and the rest are still written.
        Try
            Dim sb As New Text.StringBuilder()

            With sb
                ' Add some information about the Exception
                If objException.InnerException IsNot Nothing Then
                    ' Recursion writes the innermost exception first. For example, A wrapping B
                    ' wrapping C prints C's block, then B's, then A's, each outer block introduced
                    ' by the Outer Exception label.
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
                    Try
                        .Append(objException.Source)
                    Catch ex As Exception
                        .Append(ex.Message)

                    End Try
                    .Append(Environment.NewLine)
                    .Append("Exception Type:        ")
                    Try
                        .Append(objException.GetType.FullName)
                    Catch ex As Exception
                        .Append(ex.Message)
                    End Try
                    .Append(Environment.NewLine)
                    .Append("Exception Message:     ")
                    Try
                        .Append(objException.Message)
                    Catch ex As Exception
                        .Append(ex.Message)
                    End Try
                    .Append(Environment.NewLine)
                    .Append("Exception Target Site: ")
                    Try
                        ' Exceptions that were never thrown have no TargetSite, so that label is
                        ' left blank.
                        If Not objException.TargetSite Is Nothing Then
                            .Append(objException.TargetSite.Name)
                        End If
                    Catch ex As Exception
                        .Append(ex.Message)
                    End Try
                    .Append(Environment.NewLine)
                    Try
                        Dim strStackTrace As String
                        ' Adds the exception's own throw path, traced frame by frame through the
                        ' exception-based EnhancedStackTrace overload.
                        strStackTrace = EnhancedStackTrace(objException)
                        .Append(strStackTrace)
                    Catch ex As Exception
                        .Append(ex.Message)
                    End Try
                    .Append(Environment.NewLine)
                End With
            End With
            Return sb.ToString
        Catch ex As Exception
            Return "ExceptionToString:Nothing"
        End Try

    End Function 'ExceptionToString(ByVal objException As Exception) As String


End Class
