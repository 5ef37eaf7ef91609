Imports System.IO
Imports Xunit
Imports Gallanex.Custom.DPIFixer

''' <summary>
''' 030 DPIFixer in the host: its registration check at logon (the registration stand-in refuses, so
''' the registration window shows), then the layout font it gives the windows that open.
''' </summary>
Public Class DPIFixerTests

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
