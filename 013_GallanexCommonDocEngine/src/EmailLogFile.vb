Imports System.IO
Imports System.Text

''' <summary>
''' The log of one e-mail send (Email.SendEmailviaSMTP writes each step to it). It keeps the lines in
''' memory (Text) and, when a file name is given, writes them to that file too.
''' No folder holds this class; Email and the automation's test e-mail call it.
''' </summary>
Public Class EmailLogFile
    Private ReadOnly _fileName As String
    Private ReadOnly _enabled As Boolean
    Private ReadOnly _lines As New StringBuilder()

    ''' <param name="FileName">The file the lines go to; empty: memory only.</param>
    ''' <param name="Append">False starts the file afresh.</param>
    ''' <param name="Enabled">False writes nothing.</param>
    Public Sub New(ByVal FileName As String, ByVal Append As Boolean, ByVal Enabled As Boolean)
        _fileName = FileName
        _enabled = Enabled
        If _enabled AndAlso Not String.IsNullOrEmpty(_fileName) AndAlso Not Append AndAlso File.Exists(_fileName) Then
            File.Delete(_fileName)
        End If
    End Sub

    Public Sub Write(ByVal Text As String)
        If Not _enabled Then Return
        _lines.Append(Text)
        If Not String.IsNullOrEmpty(_fileName) Then
            File.AppendAllText(_fileName, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Text & Environment.NewLine)
        End If
    End Sub

    ''' <summary>Everything written so far.</summary>
    Public ReadOnly Property Text As String
        Get
            Return _lines.ToString()
        End Get
    End Property
End Class
