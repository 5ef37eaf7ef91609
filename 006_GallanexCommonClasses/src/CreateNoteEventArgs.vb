' Carries the text, footer, fade delay, position, size and colours of a note to be created, plus a
' Cancel flag a handler can set to True; the constructors go from setting none of these values to
' setting all of them.
Option Compare Binary
Option Explicit On
Option Strict On
Public Class CreateNoteEventArgs
    Inherits System.EventArgs
    Public OpenNote As Boolean = True
    Public NoteText As String = Nothing
    Public FooterText As String = Nothing
    Public Secondstillfade As Integer = 0
    ''' <summary>
    ''' Nothing assigned to an Integer gives 0, so Top, Left, Width and Height start at 0 unless the
    ''' full constructor sets them.
    ''' </summary>
    Public Top As Integer = Nothing
    Public Left As Integer = Nothing
    Public Width As Integer = Nothing
    Public Height As Integer = Nothing
    ''' <summary>
    ''' Nothing for a Color structure gives its default value, Color.Empty, for both colours.
    ''' </summary>
    Public BackColor As System.Drawing.Color = Nothing
    Public BackColorGradient As System.Drawing.Color = Nothing
    Public Cancel As Boolean = False
    Public Sub New()
        OpenNote = True
    End Sub
    Public Sub New(ByVal NoteText As String)
        OpenNote = True
        Me.NoteText = NoteText
    End Sub
    ''' <summary>
    ''' Sets only the open flag and the text; footer, fade time, geometry and colours keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal OpenNote As Boolean, ByVal NoteText As String)
        Me.OpenNote = OpenNote
        Me.NoteText = NoteText
    End Sub
    ''' <summary>
    ''' The only overload that stores every argument.
    ''' </summary>
    Public Sub New(ByVal OpenNote As Boolean, ByVal NoteText As String, ByVal FooterText As String, ByVal Secondstillfade As Integer, ByVal Top As Integer, ByVal Left As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColor As System.Drawing.Color, ByVal BackColorGradient As System.Drawing.Color)
        Me.OpenNote = OpenNote
        Me.NoteText = NoteText
        Me.FooterText = FooterText
        Me.Secondstillfade = Secondstillfade
        Me.Top = Top
        Me.Left = Left
        Me.Width = Width
        Me.Height = Height
        Me.BackColor = BackColor
        Me.BackColorGradient = BackColorGradient
    End Sub
End Class
