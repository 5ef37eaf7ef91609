Imports Gallanex.Common.Toolkit.MacroObjects
''' <summary>
''' Records, saves and replays a macro of actions on this form.
''' </summary>
Public Class FormMacro
    'Define our macro object.
    Private oMacro As Macro
    'Our macro recorder object.
    Private Recorder As MacroRecorder

    ''' <summary>
    ''' Clicks are ignored during playback. Each click toggles between starting and stopping a
    ''' recording.
    ''' </summary>
    Private Sub btnRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRecord.Click
        'Record the macro here.
        If Not oMacro Is Nothing AndAlso oMacro.Playing Then Exit Sub

        If Recorder.Recording Then
            ' The previous macro is disposed before the new recording replaces it.
            If Not oMacro Is Nothing Then
                'Dispose of the existing macro (so we don't cause memory leaks)
                oMacro.Dispose()
            End If

            'Stop our recording and save it to oMacro.
            oMacro = Recorder.StopRecording()
            btnRecord.Text = "Record"
        Else
            'Start recording
            Recorder.BeginRecording()
            btnRecord.Text = "Stop"
        End If
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If Not oMacro Is Nothing Then
            If oMacro.Playing Then
                Exit Sub
            End If
            oMacro.PlayBack(Me)
        End If
    End Sub

    ''' <summary>
    ''' The recorder only exists after Load, and the click handlers rely on it.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Setup our recorder.
        Me.Recorder = New Gallanex.Common.Toolkit.MacroObjects.MacroRecorder(Me)
    End Sub

    ''' <summary>
    ''' Runs every time the form gains focus, so the held macro (or the saved one when none is held)
    ''' is replayed on each activation.
    ''' </summary>
    Private Sub Form1_Activated() Handles Me.Activated
        'Activates when the user clicks on our form.
        'Let's play back our macro here.

        'Load our existing macro.
        If oMacro Is Nothing Then oMacro = Recorder.LoadMacro("C:\Test.xml")

        'Is our macro null (i.e) did the user save it?
        Dim pValidMacro As Boolean = (Not oMacro Is Nothing)

        'Play back the macro.
        If pValidMacro Then oMacro.PlayBack(Me)

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Save the macro to a file.

        If Not oMacro Is Nothing Then
            If oMacro.Playing Then Exit Sub
            ' Windows paths are case-insensitive, so this is the file that Activated loads.
            oMacro.Save("c:\test.xml")
        End If
    End Sub
End Class
