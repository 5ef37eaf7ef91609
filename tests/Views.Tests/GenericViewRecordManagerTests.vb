Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (the built
''' copy of usrViewGeneric.72).
''' </summary>
Public Class GenericViewRecordManagerTests

    ''' <summary>
    ''' Mark Selected > Record Manager on six selected contacts shows its progress window before it asks for the
    ''' users; when the user cancels that question, the progress window closes.
    ''' </summary>
    <Fact>
    Public Sub CancellingTheRecordManagerQuestionClosesItsProgressWindow()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn(Sub(Data As XElement)
                                                                       Dim Last As XElement = Data.Elements("Contact").Last()
                                                                       Dim Copy As New XElement(Last)
                                                                       Copy.Element("ID").Value = "00000000-0000-0000-0002-000000000006"
                                                                       Copy.Element("FullName").Value = "Kim Lowe"
                                                                       Last.AddAfterSelf(Copy)
                                                                   End Sub)
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                For Position As Integer = 0 To Grid.RowCount - 1
                    Grid.SelectedItems.Add(Position)
                Next
                Assert.Equal(6, Grid.SelectedItems.Count)

                ' The user cancels the users question.
                Using Answers As New Timer With {.Interval = 150}
                    AddHandler Answers.Tick, Sub()
                                                 For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                     If F.Visible AndAlso TypeOf F Is Gallanex.Common.Classes.frmUsers Then F.DialogResult = DialogResult.Cancel
                                                 Next
                                             End Sub
                    Answers.Start()
                    GetType(usrViewGeneric).GetMethod("MarkRecordManager", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(View, Nothing)
                End Using

                Dim Progress As Form = DirectCast(GetType(usrViewGeneric).GetField("oProgressBar", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(View), Form)
                Assert.NotNull(Progress)
                Assert.False(Progress.Visible)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
