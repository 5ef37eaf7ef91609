Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.FingerPrintSecurity
Imports Gallanex.Common.WebService
Imports RegistrationService
Imports Xunit

''' <summary>
''' The licence check of Registration (the registration record on this machine, the fingerprint and
''' the registration service) against the stand-in on this machine, which always refuses. Each test
''' keeps its record, trial marker and logs in a folder of its own.
''' </summary>
<Collection("registration service")>
Public Class RegistrationCheckTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "websvc-reg-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly OldHome As String = Environment.GetEnvironmentVariable("HOME")
    Private ReadOnly OldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' The logs (LogFile, LogError) go under the home and configuration folders.
        Environment.SetEnvironmentVariable("HOME", Folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Folder, "config"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("HOME", OldHome)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", OldConfig)
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Function NewRegistration() As Registration
        Dim data As String = Path.Combine(Folder, "data") & Path.DirectorySeparatorChar
        Dim marker As String = Path.Combine(Folder, "marker") & Path.DirectorySeparatorChar
        Return New Registration(Nothing, Nothing, GallanexEnumorators.PluginMode.Impact, "DCIMP80", "8.0", "Impact", "Impact", "impact.reg", "", "", False, False, data, marker)
    End Function

    ''' <summary>Closes the registration dialog the check opens (as Cancel) once it shows.</summary>
    Private Shared Function CancelDialogsOf(Of T As Form)() As Timer
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If TypeOf f Is T Then
                                            f.DialogResult = DialogResult.Cancel
                                            f.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Return closer
    End Function

    ''' <summary>
    ''' A new install writes its record with this machine's fingerprint and no serial number, and is
    ''' in its trial: the service registers nothing, so the mode is not Registered.
    ''' </summary>
    <Fact>
    Public Sub NewInstallIsInTrial()
        Using service As New WebRegistrationService()
            service.Start()
            Dim reg As Registration = NewRegistration()
            Dim row As DataRow = reg.RegDataTable.Rows(0)
            Assert.Equal("", row("SerialNumber"))
            Assert.Equal(FingerPrint.Value(""), row("HostFingerprint"))
            Assert.True(File.Exists(Path.Combine(Folder, "data", Registration.RegistrationDataHostXML)))

            Assert.Equal(GallanexEnumorators.ProductMode.Trial, reg.GetRegistrationModeNoSplashScreen(Nothing))
        End Using
    End Sub

    ''' <summary>
    ''' Registering a serial number: the service refuses (no 8-character install code), the check
    ''' asks for an activation code instead, and without one the serial is not registered: the record
    ''' keeps no serial and the mode stays out of Registered.
    ''' </summary>
    <Fact>
    Public Sub SerialNumberRegistrationIsRefused()
        Using service As New WebRegistrationService()
            service.Start()
            Dim reg As Registration = NewRegistration()
            Using closer As Timer = CancelDialogsOf(Of Form)()
                Assert.False(reg.RegisterSerialNumber("Alex Reed", "alex@example.com", "ABCD2345"))
            End Using
            Assert.Equal("", reg.RegDataTable.Rows(0)("SerialNumber"))
            Assert.NotEqual(GallanexEnumorators.ProductMode.Registered, NewRegistration().GetRegistrationModeNoSplashScreen(Nothing))
        End Using
    End Sub

    ''' <summary>
    ''' The check at the start (GetRegistrationMode) with no serial number shows the trial dialog; a
    ''' serial number entered there (the purchased-key link, frmKeyActivate) is refused by the service,
    ''' the activation-code dialog is cancelled, and the check ends in Trial with no serial stored.
    ''' </summary>
    <Fact>
    Public Sub SerialEnteredAtTheTrialDialogIsRefused()
        Using service As New WebRegistrationService()
            service.Start()
            Dim reg As Registration = NewRegistration()
            Dim steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
            steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))("frmNagRegistration", Sub(f) ClickLink(CType(f.Controls.Find("LnkPurchased", True)(0), LinkLabel))))
            steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))("frmKeyActivate", Sub(f)
                                                                                             f.Controls.Find("txtEmail", True)(0).Text = "alex@example.com"
                                                                                             f.Controls.Find("txtContact", True)(0).Text = "Alex Reed"
                                                                                             f.Controls.Find("txtSerialNumber", True)(0).Text = "ABCD2345"
                                                                                             CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                                                                         End Sub))
            steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))("frmRegisterError", Sub(f) f.DialogResult = DialogResult.Cancel))
            steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))("frmKeyActivate", Sub(f) f.DialogResult = DialogResult.Cancel))
            steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))("frmNagRegistration", Sub(f) f.Close()))
            ' Closing runs Continue: with no contact and e-mail it asks for them (a message box).
            steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))("MessageBox", Sub(f) f.DialogResult = DialogResult.OK))
            Dim mode As GallanexEnumorators.ProductMode
            Using OnWindows(steps)
                mode = reg.GetRegistrationMode(Nothing, True)
            End Using
            Assert.Empty(steps)
            Assert.Equal(GallanexEnumorators.ProductMode.Trial, mode)
            Assert.Equal("", reg.RegDataTable.Rows(0)("SerialNumber"))
        End Using
    End Sub

    Private Shared Sub ClickLink(ByVal link As LinkLabel)
        Dim onClicked As Reflection.MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        onClicked.Invoke(link, New Object() {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    ''' <summary>Acts on the dialogs that open, in order (each step waits for a visible form whose type name holds its text).</summary>
    Private Shared Function OnWindows(ByVal steps As Queue(Of KeyValuePair(Of String, Action(Of Form)))) As Timer
        Dim driver As New Timer With {.Interval = 150}
        AddHandler driver.Tick, Sub()
                                    If steps.Count = 0 Then Return
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Visible AndAlso f.GetType().FullName.Contains(steps.Peek().Key) Then
                                            f.BeginInvoke(steps.Dequeue().Value, f)
                                            Return
                                        End If
                                    Next
                                End Sub
        driver.Start()
        Return driver
    End Function

    ''' <summary>
    ''' Without the service (nothing answers), the check can't be passed either: a record with no
    ''' registered serial stays in its trial.
    ''' </summary>
    <Fact>
    Public Sub UnreachableServiceGrantsNothing()
        Dim reg As Registration = NewRegistration()
        Assert.Equal(GallanexEnumorators.ProductMode.Trial, reg.GetRegistrationModeNoSplashScreen(Nothing))
    End Sub

    ''' <summary>
    ''' When the trial's end date (kept encrypted with this machine's salt) has passed, the mode is
    ''' Nag.
    ''' </summary>
    <Fact>
    Public Sub ExpiredTrialNags()
        Using service As New WebRegistrationService()
            service.Start()
            Dim reg As Registration = NewRegistration()
            reg.RegDataTable.Rows(0)("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Date.Today.AddDays(-1).ToShortDateString, Computer.GetProcessorId())
            Assert.True(reg.SaveTrialRecord())

            Assert.Equal(GallanexEnumorators.ProductMode.Nag, NewRegistration().GetRegistrationModeNoSplashScreen(Nothing))
        End Using
    End Sub

    ''' <summary>
    ''' A trial end date further ahead than the grace period (a changed record) is pulled back to
    ''' today: the trial goes on with no days left, and no error is shown.
    ''' </summary>
    <Fact>
    Public Sub TrialDateBeyondTheGracePeriodIsPulledBackToToday()
        Using service As New WebRegistrationService()
            service.Start()
            Dim salt As String = Computer.GetProcessorId()
            Dim reg As Registration = NewRegistration()
            reg.RegDataTable.Rows(0)("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Date.Today.AddDays(365).ToShortDateString, salt)
            Assert.True(reg.SaveTrialRecord())

            reg = NewRegistration()
            Dim shown As New List(Of String)
            Using closer As New Timer With {.Interval = 150}
                AddHandler closer.Tick, Sub()
                                            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                If f.Visible Then shown.Add(f.Text) : f.DialogResult = DialogResult.OK
                                            Next
                                        End Sub
                closer.Start()
                Assert.Equal(GallanexEnumorators.ProductMode.Trial, reg.GetRegistrationModeNoSplashScreen(Nothing))
            End Using
            Assert.Empty(shown)
            Assert.Equal(Date.Today.ToShortDateString, Gallanex.Common.Utilities.Security.Decrypt(CStr(reg.RegDataTable.Rows(0)("ProductCodeID")), salt))
        End Using
    End Sub

    ''' <summary>
    ''' The fingerprint is of this machine and one network card: the same for any serial number (so
    ''' that the check can try each card), different for another card, and empty for a card without
    ''' an address (which the check then never accepts).
    ''' </summary>
    <Fact>
    Public Sub FingerPrintIsOfTheMachineAndCard()
        Assert.Equal(FingerPrint.Value(""), FingerPrint.Value("ABCD2345"))
        Assert.Matches("^[0-9A-F]{4}-[0-9A-F]{4}-[0-9A-F]{4}-[0-9A-F]{4}$", FingerPrint.ValueNICCard("001122334455"))
        Assert.NotEqual(FingerPrint.ValueNICCard("001122334455"), FingerPrint.ValueNICCard("001122334456"))
        Assert.Equal("", FingerPrint.ValueNICCard(""))
    End Sub
End Class
