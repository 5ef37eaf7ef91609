' Wraps a multi-line ASP.NET TextBox in a web control, stretched to fill it, and exposes its text
' as Rtf; the value is passed through unchanged, with no rich text conversion.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Public Class usrRTFEditorWeb
    Inherits System.Web.UI.WebControls.WebControl

    Public RichTextBox1 As TextBox

    Sub New()
        RichTextBox1 = New TextBox()
        RichTextBox1.TextMode = TextBoxMode.MultiLine
        Me.Controls.Add(RichTextBox1)
        RichTextBox1.Style("height") = "100%"
        RichTextBox1.Style("width") = "100%"
    End Sub

    Public Property Rtf() As String
        Get
            Return RichTextBox1.Text
        End Get
        Set(ByVal Value As String)
            RichTextBox1.Text = Value
        End Set
    End Property
End Class
