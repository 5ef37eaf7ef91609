Imports System.Windows.Forms
Imports Gallanex.Common.Toolkit
Imports Xunit

' WinForms under Mono is not safe across threads: the test classes run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Public Class MacroTests

    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' The macro form: Record starts a recording, what is typed into the form is recorded, Stop
    ''' (the same button) ends it; Play repeats the recorded steps on the form.
    ''' </summary>
    <Fact>
    Public Sub RecordedTypingIsPlayedBack()
        Using form As New FormMacro()
            form.Show()
            Application.DoEvents()
            Dim record = Find(Of Button)(form, "btnRecord")
            Dim text1 = Find(Of TextBox)(form, "TextBox1")

            record.PerformClick()
            Assert.Equal("Stop", record.Text)
            text1.Text = "Hello"
            text1.Text = "Hello macro"
            record.PerformClick()
            Assert.Equal("Record", record.Text)

            text1.Text = ""
            Find(Of Button)(form, "btnPlay").PerformClick()

            Assert.Equal("Hello macro", text1.Text)
            form.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A saved macro loads back; a macro file that holds anything but macro steps is refused before the
    ''' formatter builds what it names.
    ''' </summary>
    <Fact>
    Public Sub SavedMacroLoadsAndOtherContentIsRefused()
        Dim path = IO.Path.GetTempFileName()
        Try
            Using form As New Form()
                Dim recorder As New MacroObjects.MacroRecorder(form)
                recorder.BeginRecording()
                Dim saved = recorder.StopRecording()
                saved.Steps.Add(New MacroObjects.Macro.MacroStep With {.ControlName = "TextBox1", .Action = "Text", .Value = "Hello"})
                saved.Save(path)
                Assert.Equal("Hello", recorder.LoadMacro(path).Steps(0).Value)

                Using fs As New IO.FileStream(path, IO.FileMode.Create)
                    Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                    bf.Serialize(fs, New Collections.ArrayList From {"Hello"})
                End Using
                Assert.Throws(Of Runtime.Serialization.SerializationException)(Function() recorder.LoadMacro(path))
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub
End Class
