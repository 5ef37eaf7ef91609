Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 053 CytaRo's attach-to-opportunity window when the mail can't be filed: Attach tells the user that
''' the e-mail was not attached (it only logged the error, and the window stayed as it was).
''' </summary>
Public Class CytaRoAttachFailureTests

    ''' <summary>The mail's temporary file (GallanexMSG.msg in the temp folder) is held open by another program.</summary>
    <Fact>
    Public Sub AttachThatFailsTellsTheUserTheMailWasNotAttached()
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(Host.SampleCopy(), "Alex Reed", "")
        Dim Mail As New Microsoft.Office.Interop.Outlook.MailItem With {.SenderEmailAddress = "lee@example.org", .Subject = "Spring order"}
        Dim Shown As String = Nothing
        Using Held As New FileStream(Path.Combine(Path.GetTempPath(), "GallanexMSG.msg"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
            Using Window As New CytaRo.frmAttachToOpportunity(Framework, Mail)
                Window.Show()
                Host.Pump(300)
                Dim Chosen As Act.Framework.Opportunities.Opportunity = CObj(Host.Find(Window, "UsrViewOpportunityList")).CurrentOpportunity
                Assert.NotNull(Chosen)
                Dim Steps As Timer = Host.OnWindows("MessageBox", New Action(Of Form)(
                    Sub(F)
                        Shown = String.Join(" ", F.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(Fi) Fi.FieldType Is GetType(String)).Select(Function(Fi) CStr(Fi.GetValue(F))))
                        F.DialogResult = DialogResult.OK
                    End Sub))
                CType(Host.Find(Window, "uiBtnAttach"), Button).PerformClick()
                Steps.Stop()
                Assert.NotNull(Shown)
                Assert.Contains("The email could not be attached", Shown)
                Assert.Equal(0, Framework.Histories.GetHistories(Nothing, Chosen).Count)
            End Using
        End Using
    End Sub

End Class
