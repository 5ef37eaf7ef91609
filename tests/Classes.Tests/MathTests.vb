Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' A math function evaluated as the host runs it: Math.GetResults hands a C# formula over the current contact to
''' CompilerDynamicCSharp, whose evaluator references the add-ons in the Plugins folder beside the entry assembly.
''' So the host's program (bin's ActHost.exe, beside bin/Plugins) runs as the entry assembly of an application domain
''' of its own (over the test folder, so it loads the test folder's plug-ins), and the formula is evaluated there once
''' the host is logged on.
''' </summary>
Public Class MathTests

    <Fact>
    Public Sub AFormulaOverTheCurrentContactIsEvaluated()
        Dim Bin As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "bin"))
        Dim Data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        Dim Domain As AppDomain = AppDomain.CreateDomain("ActHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Hand As MathHand = CType(Domain.CreateInstanceAndUnwrap(GetType(MathHand).Assembly.FullName, GetType(MathHand).FullName), MathHand)
            Hand.Arm("GetValue(""Contact"", ""Contact"") + "": "" + (2 * 3 + 1)")
            Dim Program As New Threading.Thread(Sub() Domain.ExecuteAssembly(Path.Combine(Bin, "ActHost.exe"), {Data, "Alex Reed"}))
            Program.SetApartmentState(Threading.ApartmentState.STA)
            Program.Start()
            Assert.True(Program.Join(90000), "the host did not close")
            Assert.Equal("Alex Reed: 7", Hand.Result)
        Finally
            AppDomain.Unload(Domain)
        End Try
    End Sub

End Class

''' <summary>
''' In the host's domain: closes the nag window, answers No to message boxes, evaluates the formula once the host
''' is logged on (its current contact is the user's own), then closes the host.
''' </summary>
Public Class MathHand
    Inherits MarshalByRefObject

    Public Result As String

    Public Sub Arm(ByVal Formula As String)
        Dim Worker As New Threading.Thread(Sub() Watch(Formula)) With {.IsBackground = True}
        Worker.Start()
    End Sub

    Private Sub Watch(ByVal Formula As String)
        Dim Until As Date = Now.AddSeconds(80)
        Dim App As Act.UI.ActApplication = Nothing
        Dim Started As Boolean = False
        While Now < Until
            Threading.Thread.Sleep(200)
            Try
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not F.Visible Then Continue For
                    If TypeOf F Is Act.UI.ActApplication Then
                        App = CType(F, Act.UI.ActApplication)
                    ElseIf F.GetType().FullName.Contains("MessageBox") Then
                        F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.No))
                    ElseIf F.GetType().FullName.Contains("frmNagRegistration") Then
                        F.BeginInvoke(New Action(AddressOf F.Close))
                    End If
                Next
                If Result IsNot Nothing Then
                    App.BeginInvoke(New Action(AddressOf App.Close))
                    Return
                End If
                If Not Started AndAlso App IsNot Nothing AndAlso App.IsHandleCreated AndAlso App.ActFramework IsNot Nothing AndAlso App.ActFramework.CurrentUser IsNot Nothing Then
                    Started = True
                    App.BeginInvoke(New Action(Sub()
                                                   ' A plug-in's view handler pumps messages (DoEvents) while the host still logs on: the
                                                   ' formula waits until the logon has returned, or the host would close in the middle of it.
                                                   If New Diagnostics.StackTrace().GetFrames().Any(Function(Frame) Frame.GetMethod().Name = "Logon") Then
                                                       Started = False
                                                   Else
                                                       Result = Evaluate(App, Formula)
                                                   End If
                                               End Sub))
                End If
            Catch ex As InvalidOperationException
                ' the forms changed while they were read: the next round reads them again
            End Try
        End While
        If App IsNot Nothing Then App.BeginInvoke(New Action(AddressOf App.Close))
    End Sub

    Private Shared Function Evaluate(ByVal App As Act.UI.ActApplication, ByVal Formula As String) As String
        Try
            Return CStr(Gallanex.Common.Classes.Math.GetResults(App, App.ActFramework, Nothing, Formula, "", Nothing, Nothing, Nothing)) & ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class
