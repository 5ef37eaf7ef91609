Imports System.Windows.Forms
Imports Gallanex.Common.Toolkit
Imports Xunit

Public Class FormMacroTests

    ''' <summary>
    ''' A macro recorded and not yet saved outlives the form's next activation: Play repeats it.
    ''' </summary>
    <Fact>
    Public Sub Activation_keeps_the_recorded_unsaved_macro()
        Using form As New FormMacro()
            form.Show()
            Application.DoEvents()
            Dim record = DirectCast(form.Controls.Find("btnRecord", True)(0), Button)
            Dim text1 = DirectCast(form.Controls.Find("TextBox1", True)(0), TextBox)

            record.PerformClick()
            text1.Text = "Hello macro"
            record.PerformClick()

            ' The user switches to another window and back before saving.
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, {EventArgs.Empty})
            text1.Text = ""
            DirectCast(form.Controls.Find("btnPlay", True)(0), Button).PerformClick()

            Assert.Equal("Hello macro", text1.Text)
            form.Close()
        End Using
    End Sub
End Class
