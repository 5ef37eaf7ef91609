Imports System.IO
Imports System.Windows.Forms

Namespace MacroObjects
    ''' <summary>
    ''' A recorded macro: the steps (clicks and typed text) a MacroRecorder saw on a form, which it
    ''' plays back on a form with the same controls, saves to a file and loads again (MacroRecorder.LoadMacro).
    ''' No folder holds this class; FormMacro calls these members.
    ''' </summary>
    Public Class Macro
        Implements IDisposable

        <Serializable()>
        Public Class MacroStep
            Public ControlName As String
            Public Action As String
            Public Value As String
        End Class

        Private _steps As New List(Of MacroStep)
        Private _playing As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal steps As List(Of MacroStep))
            If steps IsNot Nothing Then _steps = steps
        End Sub

        Public ReadOnly Property Steps As List(Of MacroStep)
            Get
                Return _steps
            End Get
        End Property

        ''' <summary>True while PlayBack runs.</summary>
        Public ReadOnly Property Playing As Boolean
            Get
                Return _playing
            End Get
        End Property

        ''' <summary>Repeats the steps on the controls of the form that have the recorded names.</summary>
        Public Sub PlayBack(ByVal target As Control)
            _playing = True
            Try
                For Each s As MacroStep In _steps.ToArray()
                    Dim found As Control() = target.Controls.Find(s.ControlName, True)
                    If found.Length = 0 Then Continue For
                    Dim ctl As Control = found(0)
                    Select Case s.Action
                        Case "Text"
                            ctl.Text = s.Value
                        Case "Click"
                            If TypeOf ctl Is IButtonControl Then
                                DirectCast(ctl, IButtonControl).PerformClick()
                            Else
                                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, New Object() {EventArgs.Empty})
                            End If
                    End Select
                    Application.DoEvents()
                Next
            Finally
                _playing = False
            End Try
        End Sub

        ''' <summary>Writes the steps to a file, which MacroRecorder.LoadMacro reads back.</summary>
        Public Sub Save(ByVal path As String)
            Dim s As New Serializer()
            s.SerializeToFile(Of List(Of MacroStep))(path, _steps)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _steps.Clear()
        End Sub
    End Class
End Namespace
