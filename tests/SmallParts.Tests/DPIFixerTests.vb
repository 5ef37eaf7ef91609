Imports System.IO
Imports Xunit
Imports Gallanex.Custom.DPIFixer

''' <summary>
''' 030 DPIFixer in the host: its registration check at logon (the registration stand-in refuses, so
''' the registration window shows, whatever the machine's registration), then the layout font it gives the windows that open.
''' </summary>
Public Class DPIFixerTests
    Implements IDisposable

    ' The plug-in's registration record is machine-wide, and a try at the program may have registered the trial
    ' there: it is put aside so that the test starts unregistered, and put back as it was found.
    Private ReadOnly Record As String = Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin) & "RegistrationData.xml"
    Private ReadOnly Found As Byte()

    Public Sub New()
        If File.Exists(Record) Then
            Found = File.ReadAllBytes(Record)
            File.Delete(Record)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Found IsNot Nothing Then
            File.WriteAllBytes(Record, Found)
        ElseIf File.Exists(Record) Then
            File.Delete(Record)
        End If
    End Sub

    <Fact>
    Public Sub AfterTheRegistrationWindowNewWindowsGetTheLayoutFont()
        Dim Data As String = Host.SampleCopy()
        Dim Nagged As Boolean = False
        Dim Nag As Timer = Host.OnWindows("frmNagRegistration", CType(Sub(F As Form)
                                                                          Nagged = True
                                                                          F.Close()
                                                                      End Sub, Action(Of Form)))
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DPIFixer), Data)
        Nag.Stop()
        Assert.True(Nagged)
        Assert.NotNull(Host.MenuItem(App, DPIFixer.ACT_URN_Name))

        ' A window of the host opens; the plug-in sees it activated and sets its font (12 pixels of
        ' the preferred family unless the preferences say otherwise).
        Dim Window As New Form With {.Text = "Contact detail"}
        Window.Show()
        Window.Activate()
        Host.Pump(1000)
        Assert.Equal(12.0F, Window.Font.Size)
        Assert.Equal(GraphicsUnit.Pixel, Window.Font.Unit)

        Window.Close()
        App.Close()
        File.Delete(Data)
    End Sub
End Class
