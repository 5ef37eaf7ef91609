' Written from its callers (frmHTMLEditor here, Toolkit's campaign editor); no folder holds it: an element's
' inline style ("name: value; name: value") read and changed by property name.
Public Class InlineCssParser

    Private ReadOnly Properties As New List(Of KeyValuePair(Of String, String))

    Public Sub New(ByVal InlineCss As String)
        If InlineCss Is Nothing Then Return
        For Each declaration As String In InlineCss.Split(";"c)
            Dim colon As Integer = declaration.IndexOf(":"c)
            If colon > 0 Then SetValue(declaration.Substring(0, colon), declaration.Substring(colon + 1))
        Next
    End Sub

    Private Function IndexOf(ByVal Name As String) As Integer
        For i As Integer = 0 To Properties.Count - 1
            If String.Equals(Properties(i).Key, Name.Trim, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Public Function HasName(ByVal Name As String) As Boolean
        Return IndexOf(Name) >= 0
    End Function

    Public Function GetValue(ByVal Name As String) As String
        Dim i As Integer = IndexOf(Name)
        If i < 0 Then Return String.Empty
        Return Properties(i).Value
    End Function

    ''' <summary>Sets the property (an empty value removes it), keeping the order of the others.</summary>
    Public Sub SetValue(ByVal Name As String, ByVal Value As String)
        Dim i As Integer = IndexOf(Name)
        If Value Is Nothing OrElse Value.Trim = String.Empty Then
            If i >= 0 Then Properties.RemoveAt(i)
        ElseIf i >= 0 Then
            Properties(i) = New KeyValuePair(Of String, String)(Properties(i).Key, Value.Trim)
        Else
            Properties.Add(New KeyValuePair(Of String, String)(Name.Trim.ToLowerInvariant, Value.Trim))
        End If
    End Sub

    ''' <summary>The style as an inline style attribute's text.</summary>
    Public ReadOnly Property InlineCss As String
        Get
            Return String.Join("; ", Properties.Select(Function(p) p.Key & ": " & p.Value))
        End Get
    End Property

End Class
