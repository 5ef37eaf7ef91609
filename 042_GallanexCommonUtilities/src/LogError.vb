' Records exceptions to a text log under the user's Documents folder and can show them in a
' dialog, with marker files choosing how much happens. Write sets a shared level from which marker
' files exist: 0 does nothing, 2 logs only, 3 logs and shows frmError. It then builds a multi-line
' report from the exception, the plugin details, the entry assembly, the machine, IP, user and a
' reflected stack trace, appends it to the log, and may show it. The region helpers gather that
' context and format stack frames and inner-exception chains, and ParentAssembly caches its
' assembly in a shared field on first use. DeleteLogFile keeps one previous log, and OpenEmail
' opens a mail draft through Outlook interop or a mailto link.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Security.Principal
Imports Microsoft.Office


Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Forms.Application
Imports System.IO.Directory
Imports Microsoft.Win32

''' <summary>
''' All members are Shared, so LogErrorLevel and the assembly cache are process-wide. Each call to
''' Write or MessageBox overwrites the level, and concurrent calls share it.
''' </summary>
Public NotInheritable Class LogError
    Private Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
    ''' <summary>
    ''' Filled lazily by ParentAssembly and never reset, so the first assembly it resolves is
    ''' reported for the rest of the process.
    ''' </summary>
    Shared _objParentAssembly As System.Reflection.Assembly = Nothing
    ''' <summary>
    ''' Built once when the type initialises. Write appends each report here, and DeleteLogFile
    ''' moves it into sErrorLogFileName2.
    ''' </summary>
    Friend Shared sErrorLogFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\\GallanexErrorLog.txt"
    ''' <summary>
    ''' Holds the log as it was before the last DeleteLogFile call, so only one earlier generation
    ''' survives.
    ''' </summary>
    Friend Shared sErrorLogFileName2 As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\\GallanexErrorLog2.txt"

    ''' <summary>
    ''' 0 means skip entirely, 2 means write the log only, and 3 means write the log and show a
    ''' dialog. The value is recomputed from the marker files at the start of Write and MessageBox.
    ''' </summary>
    Friend Shared LogErrorLevel As Integer = 0

    ''' <summary>
    ''' Recomputed on every read. Write and MessageBox only test whether this file exists, so its
    ''' presence switches logging on.
    ''' </summary>
    Public Shared ReadOnly Property LogErrorFileName() As String
        Get
            LogErrorFileName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\\LogErrors.txt"
        End Get
    End Property
    ''' <summary>
    ''' Path of another marker file, built from the Personal folder on every read like the others.
    ''' </summary>
    Public Shared ReadOnly Property SafeModeFileName() As String
        Get
            SafeModeFileName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\\SafeMode.txt"
        End Get
    End Property
    ''' <summary>
    ''' Its presence raises the level to 3. It is tested after LogErrorFileName, so it wins when
    ''' both files exist.
    ''' </summary>
    Public Shared ReadOnly Property DisplayErrorsFileName() As String
        Get
            DisplayErrorsFileName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\\DisplayErrors.txt"
        End Get
    End Property

    ''' <summary>
    ''' Passing Source as both plugin name and version means a Nothing Source prints blank PLUGIN
    ''' and VERSION lines.
    ''' </summary>
    Public Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String)
        ' Source is passed as is, Nothing too, as both plugin name and version.
        Write(myException, sDescription, myException.Source, myException.Source, "support@mailhost.example", "")
    End Sub
    ''' <summary>
    ''' Supplies the default sender address and an empty full name. The six-argument Write replaces
    ''' the empty name with the same default.
    ''' </summary>
    Public Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String, ByVal sPluginName As String, ByVal sPluginVersion As String)
        Write(myException, sDescription, sPluginName, sPluginVersion, "support@mailhost.example", "")
    End Sub
    ''' <summary>
    ''' Rotates the log: the old backup is deleted, the current log is copied over it, then the
    ''' current log is deleted. Nothing changes when no current log exists. Any failure is
    ''' swallowed, and because an exception jumps straight to the Catch, a failed copy leaves the
    ''' current log undeleted.
    ''' </summary>
    Public Shared Sub DeleteLogFile()
        Try
            If File.Exists(sErrorLogFileName) Then
                If File.Exists(sErrorLogFileName2) Then File.Delete(sErrorLogFileName2)
                ' The copy is only attempted once the old backup is really gone, because File.Copy
                ' without overwrite throws if the target exists.
                If File.Exists(sErrorLogFileName2) = False And File.Exists(sErrorLogFileName) = True Then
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
    ''' Shows only the exception message and writes nothing to the log. For example, with
    ''' LogErrors.txt present but no DisplayErrors.txt, the level is 2 and no box appears.
    ''' </summary>
    Public Shared Sub MessageBox(ByVal myException As Exception, ByVal strCaption As String)
        LogErrorLevel = 0
        If (File.Exists(LogErrorFileName)) Then LogErrorLevel = 2
        If (File.Exists(DisplayErrorsFileName)) Then LogErrorLevel = 3
        If LogErrorLevel = 3 Then
            System.Windows.Forms.MessageBox.Show(myException.Message, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    ''' <summary>
    ''' Main entry point. It picks the level, builds the report, appends it to the log, applies the
    ''' debug override, then at level 3 shows frmError modally. Every failure inside is caught and
    ''' shown in a plain message box, so the caller never gets an exception back.
    ''' </summary>
    Public Shared Sub Write(ByVal myException As Exception, ByVal sRoutine As String, ByVal sPluginName As String, ByVal sPluginVersion As String, ByVal sEmailFromAddress As String, ByVal sFromFullName As String)
        Try
            LogErrorLevel = 0
            If File.Exists(LogErrorFileName) Then LogErrorLevel = 2
            ' With both marker files present the level ends at 3, because the later test
            ' overwrites the earlier one.
            If File.Exists(DisplayErrorsFileName) Then LogErrorLevel = 3

            ' Returning here skips all report building, so no reflection, DNS lookup or file
            ' access happens when logging is off.
            If LogErrorLevel = 0 Then Exit Sub

            ' Nothing and an empty string are both replaced by the same default.
            If sEmailFromAddress Is Nothing Then sEmailFromAddress = "support@mailhost.example"
            If sEmailFromAddress = String.Empty Then sEmailFromAddress = "support@mailhost.example"
            If sFromFullName Is Nothing Then sFromFullName = "support@mailhost.example"
            If sFromFullName = String.Empty Then sFromFullName = "support@mailhost.example"

            Dim sErrorInfoEncoded As String = String.Empty
            Dim sErrorInfo As String = String.Empty
            Try
                Dim sParentAssembly As String = String.Empty
                Dim sAppDomain As String = String.Empty
                Dim sCurrentIdentity As String = String.Empty

                ' An exception that was created but never thrown has no TargetSite or StackTrace.
                ' That case takes this branch, which leaves TARGET, SOURCE, the file VERSION and
                ' STACK blank instead of dereferencing them.
                If myException.TargetSite Is Nothing Or myException.Source Is Nothing Or myException.StackTrace Is Nothing Then

                    ' ACT is the version of the assembly from ParentAssembly. The
                    ' EnhancedStackTrace here is the stack of the logging call itself, while
                    ' ExceptionToString adds the exception's own stack and its inner chain.
                    sErrorInfo = "ROUTINE:       " & sRoutine & Environment.NewLine & "TARGET:        " & Environment.NewLine & "TYPE:          " & myException.GetType.ToString & Environment.NewLine & "MESSAGE:       " & myException.Message & Environment.NewLine & "SOURCE :       " & _
                                    Environment.NewLine & "PLUGIN:        " & sPluginName & Environment.NewLine & "VERSION:       " & sPluginVersion & Environment.NewLine & "ACT:           " & LogError.ParentAssembly.GetName.Version.ToString & Environment.NewLine & "SOURCE:        " & _
                                        Environment.NewLine & "VERSION:       " & Environment.NewLine & "STACK:         " & Environment.NewLine & Environment.NewLine & "TIME:          " & Now.ToString & Environment.NewLine & "ACT NAME:      " & LogError.ParentAssembly.FullName & Environment.NewLine & "MACHINE        " & GetMachineName() & Environment.NewLine & "IP             " & GetCurrentIP() & Environment.NewLine & _
                                            "USER           " & GetUserIdentity() & Environment.NewLine & Environment.NewLine & "%0A" & LogError.EnhancedStackTrace & Environment.NewLine & Environment.NewLine & "ExceptionToString:" & LogError.ExceptionToString(myException) & Environment.NewLine
                    ' Same fields, each preceded by "%0A", the percent-encoded line feed, as used
                    ' in mail bodies. OpenEmail strips these markers from a body before escaping
                    ' it.
                    sErrorInfoEncoded = "ROUTINE:       " & sRoutine & Environment.NewLine & "%0ATARGET:        " & Environment.NewLine & "%0ATYPE:          " & myException.GetType.ToString & Environment.NewLine & "%0AMESSAGE:       " & myException.Message & Environment.NewLine & "%0ASOURCE :       " & _
                                    Environment.NewLine & "%0APLUGIN:        " & sPluginName & Environment.NewLine & "%0APLUGIN:        " & sPluginName & Environment.NewLine & "%0AVERSION:       " & sPluginVersion & Environment.NewLine & "%0AACT:           " & LogError.ParentAssembly.GetName.Version.ToString & Environment.NewLine & "%0ASOURCE:        " & _
                                        Environment.NewLine & "%0AVERSION:       " & Environment.NewLine & "%0ASTACK:         " & Environment.NewLine & "%0A" & Environment.NewLine & "%0ATIME:          " & Now.ToString & Environment.NewLine & "%0AACT NAME:      " & LogError.ParentAssembly.FullName & Environment.NewLine & "%0AMACHINE        " & GetMachineName() & Environment.NewLine & "%0AIP             " & GetCurrentIP() & Environment.NewLine & _
                                            "%0AUSER           " & GetUserIdentity() & Environment.NewLine & "%0A" & Environment.NewLine & "%0A" & LogError.EnhancedStackTrace & Environment.NewLine & Environment.NewLine & "%0AExceptionToString:" & LogError.ExceptionToString(myException) & Environment.NewLine
                Else
                    ' The second VERSION is the file version of the module that holds TargetSite.
                    ' Reading that file can throw, and the surrounding Catch then writes a shorter
                    ' report.
                    sErrorInfo = "ROUTINE:       " & sRoutine & Environment.NewLine & "TARGET:        " & myException.TargetSite.Name & Environment.NewLine & "TYPE:          " & myException.GetType.ToString & Environment.NewLine & "MESSAGE:       " & myException.Message & Environment.NewLine & "SOURCE :       " & myException.Source & Environment.NewLine & "PLUGIN:        " & sPluginName & Environment.NewLine & "VERSION:       " & sPluginVersion & Environment.NewLine & "ACT:           " & LogError.ParentAssembly.GetName.Version.ToString & Environment.NewLine & "SOURCE:        " & myException.Source & Environment.NewLine & "VERSION:       " & System.Diagnostics.FileVersionInfo.GetVersionInfo(myException.TargetSite.Module.FullyQualifiedName).FileVersion.ToString & Environment.NewLine & "STACK:         " & myException.StackTrace.Trim & Environment.NewLine & Environment.NewLine & "TIME:          " & Now.ToString & Environment.NewLine & "ACT NAME:      " & LogError.ParentAssembly.FullName & Environment.NewLine & "MACHINE        " & GetMachineName() & Environment.NewLine & "IP             " & GetCurrentIP() & Environment.NewLine & "USER           " & GetUserIdentity() & Environment.NewLine & Environment.NewLine & "%0A" & LogError.EnhancedStackTrace & Environment.NewLine & Environment.NewLine & "ExceptionToString:" & LogError.ExceptionToString(myException) & Environment.NewLine
                    sErrorInfoEncoded = "ROUTINE:       " & sRoutine & Environment.NewLine & "%0ATARGET:        " & myException.TargetSite.Name & Environment.NewLine & "%0ATYPE:          " & myException.GetType.ToString & Environment.NewLine & "%0AMESSAGE:       " & myException.Message & Environment.NewLine & "%0ASOURCE :       " & myException.Source & Environment.NewLine & "%0APLUGIN:        " & sPluginName & Environment.NewLine & "%0APLUGIN:        " & sPluginName & Environment.NewLine & "%0AVERSION:       " & sPluginVersion & Environment.NewLine & "%0AACT:           " & LogError.ParentAssembly.GetName.Version.ToString & Environment.NewLine & "%0ASOURCE:        " & myException.Source & Environment.NewLine & "%0AVERSION:       " & System.Diagnostics.FileVersionInfo.GetVersionInfo(myException.TargetSite.Module.FullyQualifiedName).FileVersion.ToString & Environment.NewLine & "%0ASTACK:         " & myException.StackTrace.Trim & Environment.NewLine & "%0A" & Environment.NewLine & "%0ATIME:          " & Now.ToString & Environment.NewLine & "%0AACT NAME:      " & LogError.ParentAssembly.FullName & Environment.NewLine & "%0AMACHINE        " & GetMachineName() & Environment.NewLine & "%0AIP             " & GetCurrentIP() & Environment.NewLine & "%0AUSER           " & GetUserIdentity() & Environment.NewLine & "%0A" & Environment.NewLine & "%0A" & LogError.EnhancedStackTrace & Environment.NewLine & Environment.NewLine & "%0AExceptionToString:" & LogError.ExceptionToString(myException) & Environment.NewLine
                End If
            Catch ex As Exception
                ' If building the report throws (for example while reading the module's file
                ' version), the log still gets an entry: the exception chain and the stack of
                ' this call.
                sErrorInfo = "ROUTINE:       " & sRoutine & Environment.NewLine & LogError.ExceptionToString(myException) & LogError.EnhancedStackTrace
            End Try

            ' Write Log to text file
            Try
                ' FileMode.Append creates the file when it is missing, but it throws when the
                ' folder does not exist. The empty Catch then drops the entry without any notice.
                Dim fs As New System.IO.FileStream(sErrorLogFileName, IO.FileMode.Append, IO.FileAccess.Write)
                Dim aWriter As System.IO.StreamWriter
                aWriter = New System.IO.StreamWriter(fs)
                aWriter.BaseStream.Seek(0, System.IO.SeekOrigin.End)
                ' The dashed line separates successive reports in the same file.
                aWriter.WriteLine("-------------------------------------------")
                aWriter.WriteLine(sErrorInfo)
                ' Closing the writer flushes it and also closes the underlying FileStream.
                aWriter.Close()
            Catch fileex As Exception
            End Try


            Try
                ' AndAlso stops at the first false test, so a Nothing TargetSite is never
                ' dereferenced here.
                If File.Exists("c:\GallanexDebug.txt") = True AndAlso myException.TargetSite IsNot Nothing AndAlso myException.TargetSite.Name = "AddBatchToCache" Then
                    ' When the debug marker file on the C drive exists and the failing method is
                    ' AddBatchToCache, the report is still logged but the dialog is suppressed.
                    LogErrorLevel = 2
                End If
            Catch
                ' If the override test itself throws, the dialog is forced on.
                LogErrorLevel = 3
            End Try


            If LogErrorLevel = 3 Then
                Using form1 As New frmError

                    ' The form title falls back to a generic caption when Source is missing;
                    ' otherwise the title shows Source and the header names sRoutine.
                    If myException.Source Is Nothing Then
                        form1.Text = "Unanticipated Anomaly"
                        form1.lblHeader.Text = "Unanticipated Anomaly"
                    Else
                        form1.Text = myException.Source
                        form1.lblHeader.Text = "Unanticipated anomaly in " & sRoutine
                    End If


                    If myException.Message Is Nothing Then
                        form1.lblMessage1.Text = ""
                    Else
                        ' The first label shows the failing method name only when one exists, so
                        ' it keeps its designer text for exceptions that were never thrown.
                        If Not myException.TargetSite Is Nothing Then
                            form1.lblMessage1.Text = myException.TargetSite.Name
                        End If

                        form1.lblMessage2.Text = myException.Message
                    End If

                    If sErrorInfo Is Nothing Then
                        form1.TextBox1.Text = ""
                    Else
                        ' The dialog shows the plain report, not the "%0A" variant.
                        form1.TextBox1.Text = sErrorInfo
                    End If

                    ' ShowDialog blocks the calling thread until the form closes.
                    form1.ShowDialog()
                    ' A "BREAK" return value from the form calls Debugger.Break, which pauses in
                    ' an attached debugger.
                    If form1.returnValue.ToString = "BREAK" Then
                        System.Diagnostics.Debugger.Break()
                    End If
                End Using
            End If

        Catch exBlah As Exception
            ' Any failure while logging or showing the form ends up here, whatever the level.
            System.Windows.Forms.MessageBox.Show(exBlah.Message, "Impact Debugger", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Tries Outlook interop first and creates a plain-text mail item that Display opens as an
    ''' unsent draft. If that throws, for example when Outlook is not installed, a mailto URI is
    ''' handed to the shell instead. The function returns False only when both routes fail.
    ''' </summary>
    Public Shared Function OpenEmail(ByVal EmailAddress As String, ByVal Subject As String, ByVal Body As String) As Boolean
        Dim bReturn As Boolean = True
        Try
            Dim outApp As New Microsoft.Office.Interop.Outlook.Application
            Dim outMailItem As Microsoft.Office.Interop.Outlook.MailItem
            outMailItem = outApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            With outMailItem
                .To = EmailAddress
                .CC = String.Empty
                .Subject = Subject
                .BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
                .Body = Body
                .Display()
            End With
            ' This return leaves immediately, so bReturn only matters on the fallback path.
            Return True
        Catch ex As Exception
            Dim sTEmp As String = EmailAddress
            sTEmp = "mailto:" & sTEmp
            ' If() turns a Nothing Subject into an empty string, because EscapeDataString throws
            ' on Nothing. For example, Subject "Disk full" becomes "subject=Disk%20full".
            sTEmp = sTEmp & "?subject=" & Uri.EscapeDataString(If(Subject, ""))
            sTEmp = sTEmp & "&"
            ' "%0A" markers are removed before escaping, so they are not double-encoded as
            ' "%250A". A body of "A%0AB" is sent as "AB".
            sTEmp = sTEmp & "body=" & Uri.EscapeDataString(If(Body, "").Replace("%0A", ""))
            Try
                System.Diagnostics.Process.Start(sTEmp)
            Catch excep As Exception
                bReturn = False
            End Try
            ' Jumps to the shared exit so the fallback result in bReturn is returned.
            GoTo exit_function
        End Try
exit_function:
        Return bReturn

    End Function
#Region "CurrentContext"
    ''' <summary>
    ''' On failure returns the exception message instead of throwing.
    ''' </summary>
    Private Shared Function GetAppDomain() As String
        Try
            Dim sAppDomain As String = System.AppDomain.CurrentDomain.FriendlyName
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Returns the exception's message instead of throwing, so the MACHINE line always has some
    ''' text.
    ''' </summary>
    Private Shared Function GetMachineName() As String
        Try
            Dim sMachineName As String = System.Environment.MachineName
            Return sMachineName
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    Private Shared Function GetCurrentIP() As String
        Try
            ' Takes the first address the resolver returns for the local host name, which may be
            ' IPv4 or IPv6. Any lookup failure yields the loopback text.
            Dim sCurrentIP As String = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString
            Return sCurrentIP
        Catch ex As Exception
            Return "127.0.0.1"
        End Try
    End Function
    ''' <summary>
    ''' Prefers the Windows account name. The environment-based name is used only when that lookup
    ''' failed and returned an empty string.
    ''' </summary>
    Private Shared Function GetUserIdentity() As String
        Dim sIdentity As String = CurrentWindowsIdentity()
        If sIdentity = "" Then
            sIdentity = CurrentEnvironmentIdentity()
        End If
        Return sIdentity
    End Function
    Private Shared Function CurrentWindowsIdentity() As String
        Try
            Dim sCurrentWindowsIdentity As String = System.Security.Principal.WindowsIdentity.GetCurrent.Name
            Return sCurrentWindowsIdentity
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Private Shared Function CurrentEnvironmentIdentity() As String
        Try
            Dim sCurrentEnvironmentIdentity As String = System.Environment.UserDomainName & "\" & System.Environment.UserName
            Return sCurrentEnvironmentIdentity
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region
#Region "Determine Product Version"
    ''' <summary>
    ''' Uses the entry assembly when there is one. When a host without a managed entry point loads
    ''' this code, GetEntryAssembly is Nothing and the assembly whose code called this method is
    ''' cached instead.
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
    Private Shared Function AssemblyBuildDate(ByVal objAssembly As System.Reflection.Assembly, Optional ByVal blnForceFileDate As Boolean = False) As DateTime
        Try
            Dim objVersion As Version = objAssembly.GetName.Version
            Dim datBuild As DateTime
            If blnForceFileDate Then
                datBuild = AssemblyFileTime(objAssembly)
            Else
                datBuild = CDate("01/01/2000").AddDays(objVersion.Build).AddSeconds((objVersion.Revision * 2))
                ' One hour is added when daylight saving is in effect now, not at the decoded
                ' time.
                If TimeZone.IsDaylightSavingTime(DateTime.Now, TimeZone.CurrentTimeZone.GetDaylightChanges(DateTime.Now.Year)) Then
                    datBuild = datBuild.AddHours(1)
                End If
                ' The decoded date is dropped for the file's write time when it lies in the
                ' future, Build is below 730, or Revision is 0. Any exception returns a fixed
                ' early sentinel date.
                If datBuild > DateTime.Now Or objVersion.Build < 730 Or objVersion.Revision = 0 Then
                    datBuild = AssemblyFileTime(objAssembly)
                End If
            End If
            Return datBuild
        Catch
            Return DateTime.Parse("01/01/1900")
        End Try
    End Function
    ''' <summary>
    ''' Uses the last write time of the assembly's file and returns DateTime.MaxValue if it cannot
    ''' be read.
    ''' </summary>
    Private Shared Function AssemblyFileTime(ByVal objAssembly As System.Reflection.Assembly) As DateTime
        Try
            Return IO.File.GetLastWriteTime(objAssembly.Location)
        Catch
            Return DateTime.MaxValue
        End Try
    End Function
#End Region
#Region "Enhanced Stack Trace"
    ''' <summary>
    ''' Writes a frame as "   Namespace.Type.Method(a As Int32, b As String)" followed by a location
    ''' line. Any exception, such as a method with no DeclaringType, returns a fixed text instead.
    ''' </summary>
    Private Shared Function StackFrameToString(ByVal sf As StackFrame) As String
        Try
            Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
            Dim intParam As Integer
            Dim objMI As Reflection.MemberInfo = sf.GetMethod
            With sb
                .Append("   ")
                .Append(objMI.DeclaringType.Namespace)
                .Append(".")
                .Append(objMI.DeclaringType.Name)
                .Append(".")
                .Append(objMI.Name)

                ' Add method parameters...
                Dim objParameters() As Reflection.ParameterInfo = sf.GetMethod.GetParameters()
                .Append("(")
                intParam = 0
                For Each objParameter As System.Reflection.ParameterInfo In objParameters
                    intParam += 1
                    ' A separator is written before every parameter except the first, so the list
                    ' has no trailing comma.
                    If intParam > 1 Then .Append(", ")
                    .Append(objParameter.Name)
                    .Append(" As ")
                    .Append(objParameter.ParameterType.Name)
                Next
                .Append(")")
                .Append(Environment.NewLine)

                ' If source code is available, append location info...
                .Append("       ")
                If sf.GetFileName Is Nothing OrElse sf.GetFileName.Length = 0 Then
                    .Append(IO.Path.GetFileName(LogError.ParentAssembly.CodeBase))
                    .Append(": N ")
                    .Append(String.Format("{0:#00000}", sf.GetNativeOffset))
                Else
                    .Append(IO.Path.GetFileName(sf.GetFileName))
                    .Append(": line ")
                    .Append(String.Format("{0:#0000}", sf.GetFileLineNumber))
                    .Append(", col ")
                    .Append(String.Format("{0:#00}", sf.GetFileColumnNumber))
                    ' GetILOffset returns -1 when the IL offset is unknown, and the IL part is
                    ' then omitted.
                    If Not sf.GetILOffset = -1 Then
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
    End Function
    ''' <summary>
    ''' Lists every frame as "%0A Stack:N: " plus the formatted frame. Frames whose declaring type
    ''' name contains strSkipClassName are dropped but keep their numbering, so skipping frames 0
    ''' and 1 makes the list start at "Stack:2".
    ''' </summary>
    Private Shared Function EnhancedStackTrace(ByVal objStackTrace As StackTrace, Optional ByVal strSkipClassName As String = "") As String
        Try
            Dim intFrame As Integer
            Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
            sb.Append(Environment.NewLine)
            sb.Append("---- Stack Trace ----%0A")
            sb.Append(Environment.NewLine)
            For intFrame = 0 To objStackTrace.FrameCount - 1
                Dim objMI As Reflection.MemberInfo = objStackTrace.GetFrame(intFrame).GetMethod

                ' IndexOf is case-sensitive here, so the skip name must match the type name's
                ' case.
                If strSkipClassName <> "" AndAlso objMI.DeclaringType.Name.IndexOf(strSkipClassName) > -1 Then Continue For
                sb.Append("%0A Stack:" + intFrame.ToString + ": " + StackFrameToString(objStackTrace.GetFrame(intFrame)))

            Next
            sb.Append(Environment.NewLine + "%0A")
            Return sb.ToString
        Catch
            Return "EnhancedStackTrace:objStackTrace"
        End Try
    End Function
    ''' <summary>
    ''' Builds the trace from the exception, from the throw point to the catch, with file
    ''' information, and skips no frames.
    ''' </summary>
    Private Shared Function EnhancedStackTrace(ByVal objException As Exception) As String
        Try
            Dim objST As System.Diagnostics.StackTrace = New StackTrace(objException, True)

            Return EnhancedStackTrace(objST)
        Catch
            Return "EnhancedStackTrace:objException:Unknown"
        End Try
    End Function
    ''' <summary>
    ''' Captures the current call stack with file information. Frames from LogError's own methods
    ''' stay in the output, because only type names containing "ExceptionManager" are skipped.
    ''' </summary>
    Private Shared Function EnhancedStackTrace() As String
        Try
            Dim objStackTrace As System.Diagnostics.StackTrace = New StackTrace(True)

            Return EnhancedStackTrace(objStackTrace, "ExceptionManager")
        Catch
            Return "EnhancedStackTrace:Unknown"
        End Try
    End Function
#End Region
#Region "Get Exception with inner exception"
    ''' <summary>
    ''' Recursion writes the innermost exception first. A wrapping B wrapping C gives "(Inner
    ''' Exception)", then the block for C between an inner marker and "(Outer Exception)", then B,
    ''' then "(Outer Exception)" and A. Each field has its own Try, so one failing property puts
    ''' that exception's message in its place. A Nothing argument returns the fixed fallback text.
    ''' </summary>
    Friend Shared Function ExceptionToString(ByVal objException As Exception) As String
        Try
            Dim sb As Text.StringBuilder = New Text.StringBuilder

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
                    ' A Nothing TargetSite throws here, and its message is written in place of the
                    ' name.
                    .Append(objException.TargetSite.Name)
                Catch ex As Exception
                    .Append(ex.Message)
                End Try
                .Append(Environment.NewLine)

                Try
                    ' Adds the exception's own frames, so every level of the inner chain carries
                    ' its own stack.
                    Dim sTempStackTrace As String = EnhancedStackTrace(objException)
                    .Append(sTempStackTrace)
                Catch ex As Exception
                    .Append(ex.Message)
                End Try
                .Append(Environment.NewLine)
            End With
            Return sb.ToString
        Catch
            Return "ExceptionToString:Nothing"
        End Try
    End Function
#End Region

End Class
