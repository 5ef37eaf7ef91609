Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' Issue 85's mends of the note, contact, copy-table and product forms, each opened as the built program opens it,
''' over a working copy of the sample data; a hand (a UI timer) works the windows that open, as a user would.
''' </summary>
Public Class NoteContactProductFormsMends85Tests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>Runs Work while a UI timer hands each visible window (other than the host) to Act, answers and keeps
    ''' the messages shown, and after 40 seconds closes what is left open.</summary>
    Private Shared Sub WithHand(ByVal Work As Action, ByVal Act As Action(Of Form), ByVal Messages As List(Of String))
        Dim Hand As New Timer With {.Interval = 150}
        Dim Busy As Boolean = False
        Dim Deadline As Date = Now.AddSeconds(40)
        AddHandler Hand.Tick, Sub()
                                  If Busy Then Exit Sub
                                  Busy = True
                                  Try
                                      For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If Not F.Visible OrElse TypeOf F Is Act.UI.ActApplication Then Continue For
                                          If Now > Deadline Then
                                              F.Close()
                                          ElseIf F.GetType().FullName.Contains("MessageBox") Then
                                              Messages.Add(String.Join(" ", F.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(Fi) Fi.FieldType Is GetType(String)).Select(Function(Fi) CStr(Fi.GetValue(F)))))
                                              F.DialogResult = DialogResult.OK
                                          Else
                                              Act(F)
                                          End If
                                      Next
                                  Finally
                                      Busy = False
                                  End Try
                              End Sub
        Hand.Start()
        Try
            Work()
        Finally
            Hand.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' The define window's Copy Table link opens the copy dialog (frmDuplicateChild); a name it refuses ("Notes ...")
    ''' is told to the user, and the dialog stays open for another name instead of closing with OK.
    ''' </summary>
    <Fact>
    Sub CopyTableDialogStaysOpenAfterRefusingTheName()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Preferences As New Preferences_Impact(Path.Combine(Path.GetTempPath(), "dialogs-" & Guid.NewGuid().ToString("N")) & "\", App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
            Dim Messages As New List(Of String)
            Dim Stage As Integer = 0
            Dim OpenAfterRefusal As Boolean = False
            WithHand(Sub() CustomSubEntity.OpenDefineEntityGallanex(App, App.ActFramework, "PROJECTS", Nothing, Nothing, Preferences),
                     Sub(F)
                         If TypeOf F Is frmDuplicateChild AndAlso Stage = 1 Then
                             Stage = 2
                             F.Controls.Find("txtDisplayName", True)(0).Text = "NotesCopy"
                             F.BeginInvoke(New Action(Sub() CType(F.Controls.Find("btnOK", True)(0), Button).PerformClick()))
                         ElseIf TypeOf F Is frmDuplicateChild AndAlso Stage = 2 AndAlso Messages.Count > 0 Then
                             Stage = 3  ' the message is answered: look again on the next tick
                         ElseIf TypeOf F Is frmDuplicateChild AndAlso Stage = 3 Then
                             Stage = 4
                             OpenAfterRefusal = True
                             F.Close()
                         ElseIf TypeOf F Is frmEntityDefine AndAlso Stage = 0 Then
                             Stage = 1
                             F.BeginInvoke(New Action(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(F.Controls.Find("lnkCopyTable", True)(0), {New LinkLabelLinkClickedEventArgs(Nothing)})))
                         ElseIf TypeOf F Is frmEntityDefine AndAlso Stage >= 2 AndAlso Not Application.OpenForms.OfType(Of frmDuplicateChild).Any(Function(D) D.Visible) Then
                             F.Close()
                         End If
                     End Sub, Messages)

            Assert.Contains(Messages, Function(M) M.Contains("Please remove 'Notes'"))
            Assert.True(OpenAfterRefusal)
        Finally
            App.Close()
        End Try
    End Sub

End Class
