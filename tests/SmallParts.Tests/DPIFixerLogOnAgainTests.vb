Imports System.IO
Imports Xunit
Imports Gallanex.Custom.DPIFixer

''' <summary>
''' 030 DPIFixer: logged off and on again in the same session, the plug-in still gives the windows that
''' open its layout font (its window watch, taken down at logoff, was set up only at load, so after the second logon
''' no window was adjusted).
''' </summary>
Public Class DPIFixerLogOnAgainTests

    <Fact>
    Public Sub AfterLogOffAndOnNewWindowsStillGetTheLayoutFont()
        Dim Data As String = Host.SampleCopy()
        Dim CloseNag As Action(Of Form) = Sub(F) F.Close()
        Dim Nag As Timer = Host.OnWindows("frmNagRegistration", CloseNag)
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DPIFixer), Data)
        Nag.Stop()
        App.Logoff()
        Nag = Host.OnWindows("frmNagRegistration", CloseNag)
        App.Logon(Data, "Alex Reed", "")
        Nag.Stop()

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
