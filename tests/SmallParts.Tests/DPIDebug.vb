Imports Xunit
Public Class DPIDebugTests
    <Fact>
    Public Sub Debug()
        Dim Data As String = Host.SampleCopy()
        Dim Log As New System.Text.StringBuilder
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If F.Visible Then
                                       Log.AppendLine(F.GetType().FullName & " | " & F.Text & " | " & String.Join(";", F.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) fi.Name & "=" & CStr(fi.GetValue(F)))))
                                       If F.GetType().FullName.Contains("MessageBox") OrElse F.GetType().Name = "frmNagRegistration" Then F.Close()
                                   End If
                               Next
                           End Sub
        T.Start()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.DPIFixer.DPIFixer), Data)
        T.Stop()
        IO.File.WriteAllText("/tmp/plugins-work/dpidebug.txt", Log.ToString())
        App.Close()
    End Sub
End Class
