Imports Gallanex.Common.Utilities
Imports Xunit

Public Class HTMLEditorTests

    ' TextSPAN cuts the styled span out of the body export: the new document's defaults (Arial 10,
    ' regular) stay inline on it, the white background that EmptyDocumentCreated sets is taken out.
    <Fact>
    Public Sub HTMLEditor_TextSPAN_gives_the_styled_span_without_the_white_background()
        Using editor As New usrHTMLEditor()
            editor.TextHTML = "<html><body><p>Tom &amp; Jerry</p></body></html>"
            Assert.Equal("<span style=""font-family:Arial;font-size:10pt;font-weight:normal;"">Tom &amp; Jerry</span>", editor.TextSPAN)
        End Using
    End Sub

End Class
