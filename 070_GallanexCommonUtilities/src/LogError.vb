Imports System.Management
Imports System.Reflection
Imports System.Security.Principal
Imports System.Text

Public NotInheritable Class LogError
    Private Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer

    Private Shared _objParentAssembly As System.Reflection.Assembly = Nothing
    ''' <summary>
    ''' The current log. DeleteLogFile moves it to sErrorLogFileName2.
    ''' </summary>
    Friend Shared sErrorLogFileName As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5" & "\\GallanexErrorLog.txt"
    Friend Shared sErrorLogFileName2 As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5" & "\\GallanexErrorLog2.txt"
#Region "Public Properties"
    ''' <summary>
    ''' Set from the switch files at the start of Write and MessageBox. Reading it elsewhere
    ''' gives the result of the last such call.
    ''' </summary>
    Friend Shared LogErrorLevel As Integer = 0  '0-nothing,1-error MsgBox Only,2-Log File Only,3-Log and MsgBox

    ''' <summary>
    ''' The presence of this file turns on logging (level 2). Its contents are not read.
    ''' </summary>
    Public Shared ReadOnly Property LogErrorFileName() As String
        Get
            'Default: No form display, automatic logging
            Return System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5" & "\\LogErrors.txt"
        End Get
    End Property
    Public Shared ReadOnly Property SafeModeFileName() As String
        Get
            'Default: No form display, automatic logging
            Return System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5" & "\\SafeMode.txt"
        End Get
    End Property

    ''' <summary>
    ''' The presence of this file turns on logging plus the error dialog (level 3).
    ''' </summary>
    Public Shared ReadOnly Property DisplayErrorsFileName() As String
        Get
            'Default: No form display, automatic logging
            Return System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5" & "\\DisplayErrors.txt"
        End Get
    End Property
#End Region
    ''' <summary>
    ''' The exception's Source fills both the plugin name and the version. It is read before any
    ''' Try, so a Nothing exception throws NullReferenceException to the caller; a Nothing Source
    ''' is passed on as is.
    ''' </summary>
    Public Overloads Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String)
        Write(myException, sDescription, myException.Source, myException.Source, "reports@vendor.example", "")
    End Sub
    ''' <summary>
    ''' Same as the full overload, with the default sender address and name.
    ''' </summary>
    Public Overloads Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String, ByVal sPluginName As String, ByVal sPluginVersion As String)
        Write(myException, sDescription, sPluginName, sPluginVersion, "reports@vendor.example", "")
    End Sub

    ''' <summary>
    ''' Keeps one generation. The current log moves to sErrorLogFileName2, replacing any earlier
    ''' copy, and the next Write starts a new log. When there is no current log nothing happens,
    ''' so the old copy is kept. Errors are swallowed, so a locked file can leave the copy
    ''' removed and the current log still in place.
    ''' </summary>
    Public Shared Sub DeleteLogFile()
        'Log File only

        Try
            If IO.File.Exists(sErrorLogFileName) Then
                If IO.File.Exists(sErrorLogFileName2) Then IO.File.Delete(sErrorLogFileName2)
                If Not IO.File.Exists(sErrorLogFileName2) And IO.File.Exists(sErrorLogFileName) Then
                    IO.File.Copy(sErrorLogFileName, sErrorLogFileName2)
                End If
                If IO.File.Exists(sErrorLogFileName) Then IO.File.Delete(sErrorLogFileName)
            End If

        Catch ex As Exception
            'do nothing

        End Try
    End Sub
    ''' <summary>
    ''' Shows the message only when DisplayErrors.txt exists, and writes nothing to the log. It
    ''' still resets the shared LogErrorLevel, as Write does.
    ''' </summary>
    Public Overloads Shared Sub MessageBox(ByVal myException As Exception, ByVal strCaption As String)
        'Display MsgBox, if required

        LogErrorLevel = 0
        If IO.File.Exists(LogErrorFileName) Then
            LogErrorLevel = 2  'Log file level
        End If
        If IO.File.Exists(DisplayErrorsFileName) Then
            LogErrorLevel = 3  'Log file and message box level
        End If
        If LogErrorLevel = 3 Then
            System.Windows.Forms.MessageBox.Show(myException.Message, strCaption, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
        End If
    End Sub
    Public Overloads Shared Sub Write(ByVal myException As Exception, ByVal sRoutine As String, ByVal sPluginName As String, ByVal sPluginVersion As String, ByVal sEmailFromAddress As String, ByVal sFromFullName As String)

        Dim sMailTo As String
        Dim sMailSubject As String
        Dim sMailBody As String
        Dim sMailBodyRaw As String
        Dim sMailAttachment As String
        Try
            ' The level is recomputed from the switch files on every call, so a value set
            ' earlier by MessageBox does not carry over. DisplayErrors.txt is checked last and
            ' wins, so it alone gives level 3 even without LogErrors.txt.
            LogErrorLevel = 0
            If IO.File.Exists(LogErrorFileName) Then
                LogErrorLevel = 2  'Log file level
            End If
            If IO.File.Exists(DisplayErrorsFileName) Then
                LogErrorLevel = 3  'Log file and message box level
            End If

            ' With neither switch file present, nothing is built, written or shown.
            If LogErrorLevel = 0 Then Exit Sub



            ' Nothing and String.Empty are both replaced by the same default. sFromFullName
            ' falls back to that same address, so the FROM line of an email then repeats it.
            If sEmailFromAddress Is Nothing Then sEmailFromAddress = "reports@vendor.example"
            If sEmailFromAddress = String.Empty Then sEmailFromAddress = "reports@vendor.example"

            If sFromFullName Is Nothing Then sFromFullName = "reports@vendor.example"
            If sFromFullName = String.Empty Then sFromFullName = "reports@vendor.example"


            sMailBodyRaw = String.Empty
            sMailBody = String.Empty

            Try


                sMailSubject = String.Empty
                sMailTo = String.Empty
                sMailAttachment = String.Empty

                ' If any one of these three is Nothing, the branch with blank fields runs,
                ' because the other branch dereferences TargetSite.Name, TargetSite.Module and
                ' StackTrace.Trim. Or evaluates all three tests, which is harmless since each
                ' is only a Nothing check.
                If myException.TargetSite Is Nothing Or myException.Source Is Nothing Or myException.StackTrace Is Nothing Then
                    ' sMailBody is the text written to the log file and shown in the dialog.
                    ' It still carries "%0A" markers, both the one written here and those
                    ' EnhancedStackTrace emits, so they appear literally in the log.
                    sMailBody = "ROUTINE:       " & sRoutine & System.Environment.NewLine & _
                    "TARGET:        " & System.Environment.NewLine & _
                    "TYPE:          " & myException.GetType().ToString & System.Environment.NewLine & _
                    "MESSAGE:       " & myException.Message & System.Environment.NewLine & _
                    "SOURCE :       " & System.Environment.NewLine & _
                    "PLUGIN:        " & sPluginName & System.Environment.NewLine & _
                    "VERSION:       " & sPluginVersion & System.Environment.NewLine & _
                    "ACT:           " & ParentAssembly.GetName.Version.ToString & System.Environment.NewLine & _
                    "SOURCE:        " & System.Environment.NewLine & _
                    "VERSION:       " & System.Environment.NewLine & _
                    "STACK:         " & System.Environment.NewLine & System.Environment.NewLine & _
                    "TIME:          " & Now.ToString & System.Environment.NewLine & _
                    "ACT NAME:      " & ParentAssembly.FullName & System.Environment.NewLine & _
                    "MACHINE        " & GetMachineName() & System.Environment.NewLine & _
                    "IP             " & GetCurrentIP() & System.Environment.NewLine & _
                    "USER           " & GetUserIdentity() & System.Environment.NewLine & _
                    System.Environment.NewLine & _
                    "%0A" & EnhancedStackTrace() & System.Environment.NewLine & System.Environment.NewLine & _
                    "ExceptionToString:" & ExceptionToString(myException) & System.Environment.NewLine

                    ' sMailBodyRaw is the variant meant for email. Each "%0A" is a
                    ' percent-encoded line feed, so line breaks survive when this text becomes
                    ' the body of a mailto: URI.
                    sMailBodyRaw = "ROUTINE:       " & sRoutine & System.Environment.NewLine & _
                    "%0ATARGET:        " & System.Environment.NewLine & _
                    "%0ATYPE:          " & myException.GetType().ToString & System.Environment.NewLine & _
                    "%0AMESSAGE:       " & myException.Message & System.Environment.NewLine & _
                    "%0ASOURCE :       " & System.Environment.NewLine & _
                    "%0APLUGIN:        " & sPluginName & System.Environment.NewLine & _
                    "%0APLUGIN:        " & sPluginName & System.Environment.NewLine & _
                    "%0AVERSION:       " & sPluginVersion & System.Environment.NewLine & _
                    "%0AACT:           " & ParentAssembly.GetName.Version.ToString & System.Environment.NewLine & _
                    "%0ASOURCE:        " & System.Environment.NewLine & _
                    "%0AVERSION:       " & System.Environment.NewLine & _
                    "%0ASTACK:         " & System.Environment.NewLine & "%0A" & System.Environment.NewLine & _
                    "%0ATIME:          " & Now.ToString & System.Environment.NewLine & _
                    "%0AACT NAME:      " & ParentAssembly.FullName & System.Environment.NewLine & _
                    "%0AMACHINE        " & GetMachineName() & System.Environment.NewLine & _
                    "%0AIP             " & GetCurrentIP() & System.Environment.NewLine & _
                    "%0AUSER           " & GetUserIdentity() & System.Environment.NewLine & _
                    "%0A" & System.Environment.NewLine & _
                    "%0A" & EnhancedStackTrace() & System.Environment.NewLine & System.Environment.NewLine & _
                    "%0AExceptionToString:" & ExceptionToString(myException) & System.Environment.NewLine

                Else
                    sMailBody = "ROUTINE:       " & sRoutine & System.Environment.NewLine & _
                "TARGET:        " & myException.TargetSite.Name & System.Environment.NewLine & _
                "TYPE:          " & myException.GetType().ToString & System.Environment.NewLine & _
                "MESSAGE:       " & myException.Message & System.Environment.NewLine & _
                "SOURCE :       " & myException.Source & System.Environment.NewLine & _
                "PLUGIN:        " & sPluginName & System.Environment.NewLine & _
                "VERSION:       " & sPluginVersion & System.Environment.NewLine & _
                "ACT:           " & ParentAssembly.GetName.Version.ToString & System.Environment.NewLine & _
                "SOURCE:        " & myException.Source & System.Environment.NewLine & _
                "VERSION:       " & System.Diagnostics.FileVersionInfo.GetVersionInfo(myException.TargetSite.Module.FullyQualifiedName).FileVersion.ToString & System.Environment.NewLine & _
                "STACK:         " & myException.StackTrace.Trim & System.Environment.NewLine & System.Environment.NewLine & _
                "TIME:          " & Now.ToString & System.Environment.NewLine & _
                "ACT NAME:      " & ParentAssembly.FullName & System.Environment.NewLine & _
                "MACHINE        " & GetMachineName() & System.Environment.NewLine & _
                "IP             " & GetCurrentIP() & System.Environment.NewLine & _
                "USER           " & GetUserIdentity() & System.Environment.NewLine & _
                System.Environment.NewLine & _
                "%0A" & EnhancedStackTrace() & System.Environment.NewLine & System.Environment.NewLine & _
                "ExceptionToString:" & ExceptionToString(myException) & System.Environment.NewLine

                    sMailBodyRaw = "ROUTINE:       " & sRoutine & System.Environment.NewLine & _
                "%0ATARGET:        " & myException.TargetSite.Name & System.Environment.NewLine & _
                "%0ATYPE:          " & myException.GetType().ToString & System.Environment.NewLine & _
                "%0AMESSAGE:       " & myException.Message & System.Environment.NewLine & _
                "%0ASOURCE :       " & myException.Source & System.Environment.NewLine & _
                "%0APLUGIN:        " & sPluginName & System.Environment.NewLine & _
                "%0APLUGIN:        " & sPluginName & System.Environment.NewLine & _
                "%0AVERSION:       " & sPluginVersion & System.Environment.NewLine & _
                "%0AACT:           " & ParentAssembly.GetName.Version.ToString & System.Environment.NewLine & _
                "%0ASOURCE:        " & myException.Source & System.Environment.NewLine & _
                "%0AVERSION:       " & System.Diagnostics.FileVersionInfo.GetVersionInfo(myException.TargetSite.Module.FullyQualifiedName).FileVersion.ToString & System.Environment.NewLine & _
                "%0ASTACK:         " & myException.StackTrace.Trim & System.Environment.NewLine & _
                "%0A" & System.Environment.NewLine & _
                "%0ATIME:          " & Now.ToString & System.Environment.NewLine & _
                "%0AACT NAME:      " & ParentAssembly.FullName & System.Environment.NewLine & _
                "%0AMACHINE        " & GetMachineName() & System.Environment.NewLine & _
                "%0AIP             " & GetCurrentIP() & System.Environment.NewLine & _
                "%0AUSER           " & GetUserIdentity() & System.Environment.NewLine & _
                "%0A" & System.Environment.NewLine & _
                "%0A" & EnhancedStackTrace() & System.Environment.NewLine & System.Environment.NewLine & _
                "%0AExceptionToString:" & ExceptionToString(myException) & System.Environment.NewLine

                End If


            Catch ex As Exception
                ' Reached when building either text throws. The log, dialog and e-mail then
                ' hold the exception chain and the current call stack.
                sMailBody = "ROUTINE:       " & sRoutine & System.Environment.NewLine & ExceptionToString(myException) & EnhancedStackTrace()
                sMailBodyRaw = sMailBody

                ' myException.TargetSite may be the cause, haven't had much luck fully populating this object as e-mail never seem to arrive...
            End Try

            ' The log is appended at both level 2 and level 3. FileMode.Append creates the
            ' file when it is missing, but not the folder. Any failure here is swallowed, so
            ' the dialog step below still runs.
            Try
                'Log File only
                Dim fs As New System.IO.FileStream(sErrorLogFileName, IO.FileMode.Append, IO.FileAccess.Write)
                ' Closing the writer also closes fs.
                Dim dbLog As New System.IO.StreamWriter(fs)
                dbLog.BaseStream.Seek(0, System.IO.SeekOrigin.[End])
                dbLog.WriteLine("-------------------------------------------")
                dbLog.WriteLine(sMailBody)

                'close the file
                dbLog.Close()
            Catch ex As Exception
                'do nothing

            End Try

            'START DEBUGGER FORM
            If LogErrorLevel = 3 Then
                Dim sDate As String
                Using formTest As New frmError
                    If myException.Source Is Nothing Then
                        formTest.Text = "Unanticipated Anomaly -Gallanex Computing"
                    Else
                        formTest.Text = "Unanticipated Anomaly -" & myException.Source
                    End If

                    formTest.txtRoutine.Text = sRoutine & " threw an error!"
                    If myException.TargetSite Is Nothing Then
                        formTest.txtTarget.Text = ""
                    Else
                        formTest.txtTarget.Text = myException.TargetSite.Name
                    End If
                    formTest.txtType.Text = myException.GetType().ToString
                    ' When Message is Nothing, txtMessage2 keeps whatever the form set.
                    If myException.Message Is Nothing Then
                        formTest.txtMessage.Text = ""
                    Else
                        formTest.txtMessage.Text = myException.Message
                        formTest.txtMessage2.Text = myException.Message
                    End If
                    If myException.Source Is Nothing Then
                        formTest.txtSource.Text = ""
                    Else
                        formTest.txtSource.Text = IIf(myException.Source Is Nothing, "Gallanex Computing", myException.Source)
                    End If
                    If sMailBody Is Nothing Then
                        formTest.TextBox1.Text = ""
                    Else
                        formTest.TextBox1.Text = sMailBody
                    End If
                    formTest.ShowDialog()
                    ' ShowDialog blocks until the form closes. returnValue is then compared as
                    ' text: only "BREAK" and "EMAIL" act, and any other value just ends the
                    ' report.
                    If formTest.returnValue.ToString = "BREAK" Then
                        ' Stops in an attached debugger so the state at the logging call can be
                        ' inspected.
                        System.Diagnostics.Debugger.Break()
                    End If
                    If formTest.returnValue.ToString = "EMAIL" Then
                        Try
                            ' The stamp is MMddyyyy, a colon, then minutes since midnight,
                            ' rounded. At 14:05:40 that part is 846 (845.67 rounded). Math.Round
                            ' sends exact halves to the even number. PadLeft(2) leaves a
                            ' four-digit year unchanged.
                            sDate = Now.Month.ToString.PadLeft(2, "0"c) & Now.Day.ToString.PadLeft(2, "0"c) & Now.Year.ToString.PadLeft(2, "0"c) & ":" & Math.Round(DateTime.Now.TimeOfDay.TotalMinutes).ToString

                            ' After this and the block below, the email order is FROM, EMAIL,
                            ' contact email, contact phone, then the report. The contact fields
                            ' are taken from frmError as typed, without encoding.
                            sMailBodyRaw = "email:       " & formTest.txtContactEmail.Text & System.Environment.NewLine & _
                            "%0Aphone:        " & formTest.txtContactPhome.Text & System.Environment.NewLine & _
                            System.Environment.NewLine & _
                            "%0A" & sMailBodyRaw

                            sMailTo = "errors@vendor.example"
                            ' If Source is Nothing the subject ends in " - ", since & treats
                            ' Nothing as an empty string.
                            sMailSubject = sDate & " - " & myException.Source

                            sMailBodyRaw = "FROM:          " & sFromFullName & System.Environment.NewLine & _
                            "%0AEMAIL:         " & sEmailFromAddress & System.Environment.NewLine & _
                            "%0A" & sMailBodyRaw


                            ' OpenEmail signals its own failures by returning False rather than
                            ' throwing, so the handler below sees only exceptions from building
                            ' the message.
                            OpenEmail(sMailTo, sMailSubject, sMailBodyRaw)
                        Catch ex As Exception
                            System.Windows.Forms.MessageBox.Show("Email failed to send:" & System.Environment.NewLine & System.Environment.NewLine & ex.Message, "Gallanex", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        End Try
                    End If
                End Using
            Else
                'do nothing
            End If

        Catch ex As Exception
            ' Errors outside the inner handlers, such as while filling or showing frmError,
            ' end here as an error dialog instead of reaching the caller.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact Debugger", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Tries Outlook automation first. Display opens a compose window for the user to send; it
    ''' does not send. Any failure there, such as Outlook not being installed, falls back to the
    ''' default mail handler through a mailto: URI. Returns False only when both fail.
    ''' </summary>
    Public Shared Function OpenEmail(ByVal EmailAddress As String, ByVal Subject As String, ByVal Body As String) As Boolean
        Dim Outlook As Microsoft.Office.Interop.Outlook.Application
        Dim NewMsg As Microsoft.Office.Interop.Outlook.MailItem
        Dim retVal As Boolean = True

        Try
            Outlook = New Microsoft.Office.Interop.Outlook.Application
            NewMsg = Outlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)

            With NewMsg
                .To = EmailAddress
                .CC = String.Empty
                .Subject = Subject
                .BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
                .Body = Body
                .Display()
            End With

            Return True
        Catch ex As Exception
            Dim strWebMailTo As String

            strWebMailTo = EmailAddress
            ' The result has the form "mailto:address?subject=S&body=B". Subject and body are
            ' percent-encoded; the body's "%0A" markers are dropped and its own line breaks kept.
            strWebMailTo = "mailto:" & strWebMailTo
            strWebMailTo = strWebMailTo & "?subject=" & Uri.EscapeDataString(If(Subject, ""))
            strWebMailTo = strWebMailTo & "&"
            strWebMailTo = strWebMailTo & "body=" & Uri.EscapeDataString(If(Body, "").Replace("%0A", ""))
            Try

                ' Process.Start hands the URI to the shell, which opens the program registered
                ' for mailto:.
                System.Diagnostics.Process.Start(strWebMailTo)
            Catch
                retVal = False
            End Try
        End Try
        Return retVal
    End Function

#Region " Private Error Information Support Methods "

    ''' <summary>
    ''' Returns the application-domain in which the process is running.
    ''' </summary>
    ''' <returns>A string containing the application-domain's name.</returns>
    Private Shared Function GetAppDomain() As String
        Try
            Dim appDomainName As String = System.AppDomain.CurrentDomain.FriendlyName
            Return appDomainName
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Returns the name of the machine on which the process is running.
    ''' </summary>
    ''' <returns>A string containing the machine name.</returns>
    Private Shared Function GetMachineName() As String
        Try
            Dim machineName As String = Environment.MachineName
            Return machineName
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Returns the first IP address that DNS finds for the current machine.
    ''' </summary>
    ''' <returns>A string containing the current IP address.</returns>
    Private Shared Function GetCurrentIP() As String
        Try
            ' AddressList(0) is the first address DNS returns, which may be IPv6 or IPv4. Any
            ' failure, including an empty list, yields the loopback text, so the report still
            ' builds.
            Return System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString
        Catch
            Return "127.0.0.1"
        End Try
    End Function
    ''' <summary>
    ''' Returns the name of the user under whose security the process runs.
    ''' </summary>
    ''' <returns>A string containing the user name.</returns>
    Private Shared Function GetUserIdentity() As String
        Dim userName As String

        ' The environment's domain and user pair is tried only when WindowsIdentity failed and
        ' returned "".
        userName = CurrentWindowsIdentity()
        If userName = "" Then
            userName = CurrentEnvironmentIdentity()
        End If
        Return userName
    End Function
    ''' <summary>
    ''' Attempts to return the current windows security running the process,
    ''' whether the application is running in the Web or in Win32.
    ''' </summary>
    ''' <returns>A string containing the user name.</returns>
    Private Shared Function CurrentWindowsIdentity() As String
        Try
            Return WindowsIdentity.GetCurrent.Name
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Attempts to return the current user identity from the system environment. 
    ''' Generally returns the same value as CurrentWindowsIdentity.
    ''' </summary>
    ''' <returns>A string containing the user name.</returns>
    Private Shared Function CurrentEnvironmentIdentity() As String
        Try
            Return System.Environment.UserDomainName & "\" & System.Environment.UserName
        Catch
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Returns the entry assembly of the process, or the calling assembly 
    ''' when there is no entry assembly. The result is cached.
    ''' </summary>
    ''' <returns>An Assembly object.</returns>
    Private Shared Function ParentAssembly() As System.Reflection.Assembly
        ' The first call fixes the cached value for the life of the process.
        ' GetCallingAssembly here returns the assembly that calls ParentAssembly, which is
        ' always this class's own assembly because the method is private. It is not the
        ' application that called Write.
        If _objParentAssembly Is Nothing Then
            If System.Reflection.Assembly.GetEntryAssembly Is Nothing Then
                ' For LAN, when not running as a com object.
                _objParentAssembly = Assembly.GetCallingAssembly
            Else
                ' For EXE or DLL that is given a set reference
                _objParentAssembly = Assembly.GetEntryAssembly
            End If
        End If
        Return _objParentAssembly
    End Function
    ''' <summary>
    ''' Determines the assembly file build date. 
    ''' By default this uses a DateTime literal value stored in the 
    ''' Assembly's Version number; as a fall-back it will use the actual 
    ''' file date. This can be overridden and force to always use the 
    ''' actual file date.
    ''' </summary>
    ''' <param name="objAssembly">The assembly to use.</param>
    ''' <param name="blnForceFileDate">True to force the method to 
    ''' use the file's time/date.</param>
    ''' <returns>A DateTime object containing the build date/time.</returns>
    Private Shared Function AssemblyBuildDate(ByVal objAssembly As System.Reflection.Assembly, Optional ByVal blnForceFileDate As Boolean = False) As DateTime
        ' -- prime our output value with the file time
        Dim dtmBuild As DateTime
        Try
            Dim objVersion As System.Version
            objVersion = objAssembly.GetName.Version
            If blnForceFileDate Then
                ' -- caller is requesting to force the use of the assembly date
                dtmBuild = AssemblyFileTime(objAssembly)
            Else
                ' -- make adjustments to the build (based upon the documented
                ' -- rules as provided by Microsoft for Visual Basic; this
                ' -- may not work in other languages, the language spec needs
                ' -- to indicate how their build and revision values are 
                ' -- calculated) and adjust for hourly difference between
                ' -- local machine value vs. compiler calculated/stored value
                dtmBuild = CType("01/01/2000", DateTime).AddDays(objVersion.Build).AddSeconds(objVersion.Revision * 2)
                If System.TimeZone.IsDaylightSavingTime(DateTime.Now, System.TimeZone.CurrentTimeZone.GetDaylightChanges(DateTime.Now.Year)) Then
                    dtmBuild = dtmBuild.AddHours(1)
                End If
                ' -- the build and revision was probably incremented if the
                ' -- calculated date is later than current date
                ' -- fall back to the version value if the calculated date reflects a 
                ' -- future date
                If dtmBuild > System.DateTime.Now Or objVersion.Build < 730 Or objVersion.Revision = 0 Then
                    dtmBuild = AssemblyFileTime(objAssembly)
                End If
            End If
            Return dtmBuild
        Catch ex As Exception
            Return DateTime.Parse("01/01/1900")
        End Try
    End Function
    ''' <summary>
    ''' Gets the file creation date/time of an assembly, based purely 
    ''' on the file's date/time stamp.
    ''' </summary>
    ''' <param name="objAssembly">The assembly to use.</param>
    ''' <returns>A DateTime object containing the build date/time.</returns>
    Private Shared Function AssemblyFileTime(ByVal objAssembly As System.Reflection.Assembly) As DateTime
        Try
            Return System.IO.File.GetLastWriteTime(objAssembly.Location)
        Catch
            Return DateTime.MaxValue
        End Try
    End Function
    ''' <summary>
    ''' Provides a similar output for the Exception class's StackTrace property. In this way, 
    ''' the StackTrace information that is present in Exceptions is provided via the 
    ''' StackFrame rather than having to handle the Exception directly.
    ''' </summary>
    ''' <param name="sf">The StackFrame to dump information from.</param>
    ''' <returns>A string containing the stack frame information.</returns>
    Private Shared Function StackFrameToString(ByVal sf As StackFrame) As String
        Try
            Dim intIndex As Integer
            Dim objStringBuilder As New System.Text.StringBuilder
            Dim objMemberInfo As System.Reflection.MemberInfo
            Dim objParameterInfo As System.Reflection.ParameterInfo
            Dim arrParameterInfo() As System.Reflection.ParameterInfo
            ' DeclaringType is Nothing for a method not declared in a type. That throws below,
            ' and the fixed text from the Catch stands in for the frame.
            objMemberInfo = sf.GetMethod()
            With objStringBuilder
                ' -- Build a string that indicates the method that threw the exception, 
                ' -- so that it looks similar to what would appear in VB.NET while debugging.
                ' -- Output the namespace
                .Append("   ")
                .Append(objMemberInfo.DeclaringType.Namespace)
                ' -- Include the class name
                .Append(".")
                .Append(objMemberInfo.DeclaringType.Name)
                ' -- Print the name of the method
                .Append(".")
                .Append(objMemberInfo.Name)
                ' -- Include parameters, use reflection as it provides much more info
                arrParameterInfo = sf.GetMethod.GetParameters
                .Append("(")
                intIndex = 0
                ' Parameters render as "name As TypeName" with short type names, e.g. "(sf As
                ' StackFrame, n As Int32)".
                For Each objParameterInfo In arrParameterInfo
                    intIndex += 1
                    If intIndex > 1 Then .Append(", ")
                    .Append(objParameterInfo.Name)
                    .Append(" As ")
                    .Append(objParameterInfo.ParameterType.Name)
                Next
                .Append(")")
                .Append(System.Environment.NewLine)
                ' -- Print out the stack trace information for the current frame
                .Append("       ")
                If sf.GetFileName Is Nothing OrElse sf.GetFileName.Length = 0 Then
                    .Append(System.IO.Path.GetFileName(ParentAssembly.CodeBase))
                    .Append(": N ")
                    .Append(String.Format("{0:#00000}", sf.GetNativeOffset()))
                Else
                    .Append(System.IO.Path.GetFileName(sf.GetFileName))
                    .Append(": line ")
                    .Append(String.Format("{0:#0000}", sf.GetFileLineNumber()))
                    .Append(", col ")
                    .Append(String.Format("{0:#00}", sf.GetFileColumnNumber()))
                    If sf.GetILOffset() <> StackFrame.OFFSET_UNKNOWN Then
                        .Append(", IL ")
                        .Append(String.Format("{0:#0000}", sf.GetILOffset()))
                    End If
                End If

                .Append(Environment.NewLine)
            End With
            Return objStringBuilder.ToString
        Catch ex As Exception
            Return "StackFrameToString:StackFrame=Nothing"
        End Try
    End Function
    ''' <summary>
    ''' Provides a similar output for the Exception class's StackTrace property. In this way, 
    ''' the StackTrace information is provided via the StackFrame rather than having to handle 
    ''' the Exception directly.
    ''' </summary>
    ''' <param name="objStackTrace">The stack trace object to be worked with.</param>
    ''' <param name="strSkipClassName">Frames from classes whose name contains this text 
    ''' are left out.</param>
    ''' <returns>A string containing the complete stack trace information.</returns>
    Private Shared Function EnhancedStackTrace(ByVal objStackTrace As StackTrace, Optional ByVal strSkipClassName As String = "") As String
        Try
            Dim intIndex As Integer
            Dim objStringBuilder As New System.Text.StringBuilder
            Dim objMemberInfo As System.Reflection.MemberInfo
            objStringBuilder.Append(System.Environment.NewLine)
            objStringBuilder.Append("---- Stack Trace ----%0A")
            objStringBuilder.Append(Environment.NewLine)
            ' Frames keep their index in the full trace, so skipped frames leave gaps, e.g. 0,
            ' 2, 3 when frame 1 is skipped. A failure on any frame replaces the whole trace
            ' with the fixed text below.
            For intIndex = 0 To objStackTrace.FrameCount - 1
                Dim sf As StackFrame = objStackTrace.GetFrame(intIndex)
                objMemberInfo = sf.GetMethod()
                ' A case-sensitive substring test on the declaring type's short name. An empty
                ' strSkipClassName keeps every frame.
                If strSkipClassName = "" OrElse objMemberInfo.DeclaringType.Name.IndexOf(strSkipClassName) <= -1 Then
                    ' -- since str1.IndexOf("value") returns -1 when 'value' is not found, so if 'value' 
                    ' -- is NOT found at all then add the stack to our call stack string
                    ' -- otherwise if 'value' IS found and it is >= 0, then do not add the stack
                    objStringBuilder.Append("%0A Stack:" + intIndex.ToString + ": " + StackFrameToString(sf))
                End If
            Next
            objStringBuilder.Append(System.Environment.NewLine & "%0A")
            Return objStringBuilder.ToString
        Catch ex As Exception
            Return "EnhancedStackTrace:objStackTrace"
        End Try
    End Function
    ''' <summary>
    ''' Determine the current stack trace information from an exception.
    ''' </summary>
    ''' <param name="objException">The source Exception object to be examined.</param>
    ''' <returns>A string containing the enhanced trace information.</returns>
    Private Shared Function EnhancedStackTrace(ByVal objException As Exception) As String
        Try
            ' An exception's trace holds only the frames between the throw and the catch, not
            ' the full caller chain. True asks for file and line data where symbols exist.
            Dim objTrace As New StackTrace(objException, True)
            Return EnhancedStackTrace(objTrace)
        Catch ex As Exception
            Return "EnhancedStackTrace:objException:Unknown"
        End Try
    End Function
    ''' <summary>
    ''' Creates a new StackTrace object and passes it on to the other overload (to 
    ''' prevent stack loops due to external errors) to gather enhanced StackTrace 
    ''' information for all calling stacks including native ones.
    ''' </summary>
    Private Shared Function EnhancedStackTrace() As String
        Try
            ' Captures the thread's current stack, so the frames start in this logging code
            ' and run out to the caller of Write, not to where the exception was thrown. Only
            ' types whose name contains "ExceptionManager" are left out.
            Dim objTrace As New StackTrace(True)
            Return EnhancedStackTrace(objTrace, "ExceptionManager")
        Catch ex As Exception
            Return "EnhancedStackTrace:Unknown"
        End Try
    End Function
#End Region

    '***************************************************************************************
#Region " Format Exception Information "
    ''' <summary>
    ''' Provide detailed Exception information, including all nested (inner) Exceptions 
    ''' as well as the base exception's Stack.
    ''' </summary>
    ''' <param name="objException">The base exception object to be processed.</param>
    ''' <returns>A string containing all available exception information.</returns>
    Friend Shared Function ExceptionToString(ByVal objException As Exception) As String
        Try
            Dim objStringBuilder As New System.Text.StringBuilder
            ' Recurses down the InnerException chain first, so the output runs innermost to
            ' outermost. For A wrapping B wrapping C, the blocks appear as C, B, A. Recursion
            ' depth equals the length of the chain.
            If Not objException.InnerException Is Nothing Then
                With objStringBuilder
                    .Append("(Inner Exception)")
                    .Append(Environment.NewLine)
                    .Append(ExceptionToString(objException.InnerException))
                    .Append(Environment.NewLine)
                    .Append("(Outer Exception)")
                    .Append(Environment.NewLine)
                End With
            End If
            ' -- Write the short form of the exception out to the string builder
            With objStringBuilder
                .Append("Exception Source:      ")
                ' Each field has its own Try, so a failing property, such as a Nothing
                ' TargetSite, puts its error message in place of the value without losing the
                ' others.
                Try
                    .Append(objException.Source)
                Catch exX As Exception
                    .Append(exX.Message)
                End Try
                .Append(Environment.NewLine)
                .Append("Exception Type:        ")
                Try
                    .Append(objException.GetType.FullName)
                Catch exX As Exception
                    .Append(exX.Message)
                End Try
                .Append(Environment.NewLine)
                .Append("Exception Message:     ")
                Try
                    .Append(objException.Message)
                Catch exX As Exception
                    .Append(exX.Message)
                End Try
                .Append(Environment.NewLine)
                .Append("Exception Target Site: ")
                Try
                    .Append(objException.TargetSite.Name)
                Catch exX As Exception
                    .Append(exX.Message)
                End Try
                .Append(Environment.NewLine)
                Dim strX As String
                Try
                    strX = EnhancedStackTrace(objException)
                    .Append(strX)
                Catch exX As Exception
                    .Append(exX.Message)
                End Try
                .Append(Environment.NewLine)
            End With
            Return objStringBuilder.ToString
        Catch ex As Exception
            ' Reached when objException itself is Nothing.
            Return "ExceptionToString:Nothing"
        End Try
    End Function
#End Region
End Class
