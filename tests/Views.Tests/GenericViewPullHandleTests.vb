Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it
''' (usrViewGeneric.52).
''' </summary>
Public Class GenericViewPullHandleTests

    ''' <summary>
    ''' Dragging a pull handle of the split view sets the split cursor on the view; releasing it puts the default
    ''' cursor back.
    ''' </summary>
    <Fact>
    Public Sub ReleasingAPullHandleRestoresTheCursor()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                Dim Pull As Control = View.Controls.Find("pbPullDown", True)(0)
                Dim Fire As Func(Of String, Object) = Function(Name) GetType(Control).GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Pull, {New MouseEventArgs(MouseButtons.Left, 1, 5, 3, 0)})
                Fire("OnMouseDown")
                Assert.NotEqual(Cursors.Default, View.Cursor)
                Fire("OnMouseUp")
                Assert.Equal(Cursors.Default, View.Cursor)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
