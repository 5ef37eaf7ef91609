Imports System.IO
Imports System.Windows.Forms

Namespace MacroObjects
    ''' <summary>
    ''' Records a macro on a form: between BeginRecording and StopRecording, every click on a control of
    ''' the form and every text typed into a text box or combo box becomes a step of the Macro.
    ''' No folder holds this class; FormMacro calls these members.
    ''' </summary>
    Public Class MacroRecorder
        Private ReadOnly _form As Control
        Private _recording As Boolean
        Private _steps As List(Of Macro.MacroStep)

        Public Sub New(ByVal form As Control)
            _form = form
            Hook(form)
        End Sub

        Public ReadOnly Property Recording As Boolean
            Get
                Return _recording
            End Get
        End Property

        Public Sub BeginRecording()
            _steps = New List(Of Macro.MacroStep)
            _recording = True
        End Sub

        Public Function StopRecording() As Macro
            _recording = False
            Dim result As New Macro(_steps)
            _steps = Nothing
            Return result
        End Function

        ''' <summary>The macro saved at path (Macro.Save), or Nothing when there is no such file.</summary>
        Public Function LoadMacro(ByVal path As String) As Macro
            If Not File.Exists(path) Then Return Nothing
            Dim s As New Serializer()
            Return New Macro(s.DeserializeFromFile(Of List(Of Macro.MacroStep))(path))
        End Function

        Private Sub Hook(ByVal parent As Control)
            For Each ctl As Control In parent.Controls
                If TypeOf ctl Is TextBoxBase OrElse TypeOf ctl Is ComboBox Then
                    AddHandler ctl.TextChanged, AddressOf Control_TextChanged
                Else
                    AddHandler ctl.Click, AddressOf Control_Click
                End If
                Hook(ctl)
            Next
        End Sub

        Private Sub Control_Click(ByVal sender As Object, ByVal e As EventArgs)
            Add(DirectCast(sender, Control).Name, "Click", Nothing)
        End Sub

        Private Sub Control_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim ctl As Control = DirectCast(sender, Control)
            ' Typing changes the text one key at a time: the last text of a run of changes is the step.
            If _recording AndAlso _steps.Count > 0 AndAlso _steps(_steps.Count - 1).ControlName = ctl.Name AndAlso _steps(_steps.Count - 1).Action = "Text" Then
                _steps(_steps.Count - 1).Value = ctl.Text
            Else
                Add(ctl.Name, "Text", ctl.Text)
            End If
        End Sub

        Private Sub Add(ByVal name As String, ByVal action As String, ByVal value As String)
            If Not _recording OrElse String.IsNullOrEmpty(name) Then Return
            _steps.Add(New Macro.MacroStep With {.ControlName = name, .Action = action, .Value = value})
        End Sub
    End Class
End Namespace
