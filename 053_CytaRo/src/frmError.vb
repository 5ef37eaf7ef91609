''' <summary>
''' Error dialog whose dismissal is read through returnValue after it closes: Close sets an empty
''' string and Break sets "BREAK".
''' </summary>
Public Class frmError

    Public Sub New()
        InitializeComponent()
    End Sub

    Private _returnValue As String
    ''' <summary>
    ''' Backed by a String field, so any assigned Object is converted to text on set.
    ''' </summary>
    Public Property returnValue() As Object
        Set(ByVal Value As Object)
            _returnValue = Value
        End Set
        Get
            Return _returnValue
        End Get
    End Property

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Me.returnValue = ""
        Me.Close()
    End Sub

    Private Sub uiBtnBreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnBreak.Click
        Me.returnValue = "BREAK"
        Me.Close()
    End Sub

    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton1.Click
        ' Grows the form to 350 pixels high, then disables the button so it acts only once.
        Me.Height = 350
        Me.UiButton1.Enabled = False
    End Sub

    Private Sub UiCopyToClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        Clipboard.SetDataObject(Me.TextBox1.Text)
    End Sub
End Class
