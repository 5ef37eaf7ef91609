''' <summary>
''' Turns memo text that may be RTF, a full HTML document or an HTML fragment into plain text,
''' choosing the converter from how the text begins. ConvertMEMOtoASC dispatches: RTF goes through a
''' caller-supplied RichTextBox, full documents go through ConvertHTMLtoTXT, and fragments go
''' through ConvertSpantoTXT, which strips tags with regular expressions. Failures are swallowed and
''' give back the original text, an empty string or a placeholder instead of an exception.
''' ConvertHtmlToPlainText is a separate converter that keeps line breaks.
''' </summary>
Public Class RTF
    Public Shared Function ConvertMEMOtoASC(ByVal strMemo As String, rtfText As RichTextBox) As String
        ' Holds the untouched input so the handler below can return it; a Nothing memo makes
        ' ToUpper throw and so comes back as Nothing.
        Dim strOrig As Object = strMemo
        Try
            If strMemo.ToUpper.StartsWith("{\RTF") Then
                strMemo = ConvertRTFtoTXT(strMemo, rtfText)
                Return strMemo
            ElseIf strMemo.ToUpper.StartsWith("<!DOCTYPE HTML") Or strMemo.ToUpper.StartsWith("<HTML") Or strMemo.ToUpper.StartsWith("<!HTML") Then
                strMemo = ConvertHTMLtoTXT(strMemo)
                Return strMemo
            ElseIf strMemo.ToUpper.StartsWith("<SPAN ") Or strMemo.ToUpper.StartsWith("<P ") Or strMemo.ToUpper.StartsWith("<A ") Or strMemo.ToUpper.StartsWith("<TABLE ") Or strMemo.ToUpper.StartsWith("<OL ") Or strMemo.ToUpper.StartsWith("<UL ") Or strMemo.ToUpper.StartsWith("<H1 ") Or strMemo.ToUpper.StartsWith("<SPAN ") Then
                strMemo = ConvertSpantoTXT(strMemo)
                Return strMemo
            ElseIf strMemo.StartsWith("<") Then
                Dim sSave As String = strMemo
                strMemo = ConvertSpantoTXT(strMemo)
                If strMemo = "" Then
                    strMemo = sSave
                End If
                Return strMemo
            Else
                'Return PlainText
                Return strMemo
            End If
        Catch

        End Try
        Return CType(strOrig, String)
    End Function

    Public Shared Function ConvertRTFtoTXT(ByVal RTFString As String, rtfText As RichTextBox) As String
        Try
            If RTFString = Nothing Then Return String.Empty
            If RTFString Is DBNull.Value Then Return String.Empty
            ' Text shorter than five characters cannot hold the RTF header and is returned as it
            ' is.
            If RTFString.Length < 5 Then Return RTFString
            If RTFString.StartsWith("{\rtf") Then
                Try
                    ' The RichTextBox parses the RTF, and its Text property gives the plain
                    ' content, with line feeds turned into carriage returns.
                    rtfText.Rtf = RTFString
                    Return rtfText.Text.Replace(vbLf, vbCr)
                Catch ex As System.Exception
                    Return "( Can Not display )"
                End Try
            End If
            Return RTFString
        Catch

        End Try
        Return String.Empty
    End Function

    Public Shared Function ConvertHTMLtoTXT(ByVal HTMLString As String) As String
        Try
            If HTMLString = Nothing Then Return String.Empty
            If HTMLString Is DBNull.Value Then Return String.Empty
            If HTMLString.ToUpper.StartsWith("<html xmln".ToUpper) Then
                Try
                    Dim oBrowser As New System.Windows.Forms.WebBrowser
                    oBrowser.DocumentText = HTMLString
                    ' DoEvents lets the browser process the assigned document before its body is
                    ' read.
                    Application.DoEvents()
                    Dim HtmlStr As String
                    HtmlStr = oBrowser.Document.GetElementsByTagName("body")(0).InnerHtml
                    HTMLString = ConvertSpantoTXT(HtmlStr)
                    oBrowser.Dispose()
                    oBrowser = Nothing
                    Return HTMLString
                Catch ex As System.Exception
                    Return HTMLString
                End Try
            ElseIf HTMLString.ToUpper.StartsWith("<!DOCTYPE HTML") Or HTMLString.ToUpper.StartsWith("<HTML") Then
                ' Takes the text between exact "<BODY>" and "</BODY>" markers, e.g.
                ' "<html><body>Hi</body></html>" gives start 12 and length 14-6-6 = 2, so "Hi"; a
                ' body tag carrying attributes does not match the marker.
                HTMLString = HTMLString.Substring(HTMLString.ToUpper.IndexOf("<BODY>") + 6, HTMLString.ToUpper.IndexOf("</BODY>") - HTMLString.ToUpper.IndexOf("<BODY>") - 6)
                ' Two spaces go before each closing span so the text of adjacent spans stays
                ' apart: "<span>A</span><span>B</span>" becomes "A  B".
                HTMLString = System.Text.RegularExpressions.Regex.Replace(HTMLString, "</span>", "  </span>")
                HTMLString = System.Text.RegularExpressions.Regex.Replace(HTMLString, "<.*?>", String.Empty)
                HTMLString = Replace(HTMLString, vbTab, "")
                HTMLString = Replace(HTMLString, "&nbsp;", " ")
                Return HTMLString
            End If
            Return HTMLString
        Catch

        End Try
        Return String.Empty
    End Function
#Const USEREGEX = True
    ''' <summary>
    ''' Regex stripping is compiled in only while the USEREGEX constant above is True; otherwise
    ''' only body extraction, tabs and non-breaking-space entities are handled.
    ''' </summary>
    Public Shared Function ConvertSpantoTXT(ByVal HTMLString As String) As String
        Try
            If HTMLString = Nothing Then Return String.Empty
            If HTMLString Is DBNull.Value Then Return String.Empty
            If HTMLString.ToUpper.IndexOf("<BODY>") > -1 Then
                HTMLString = HTMLString.Substring(HTMLString.ToUpper.IndexOf("<BODY>") + 6, HTMLString.ToUpper.IndexOf("</BODY>") - HTMLString.ToUpper.IndexOf("<BODY>") - 6)
            End If
#If USEREGEX Then

            HTMLString = System.Text.RegularExpressions.Regex.Replace(HTMLString, "</span>", "  </span>")
            ' The lazy pattern removes each tag on its own instead of everything between the first
            ' "<" and the last ">".
            HTMLString = System.Text.RegularExpressions.Regex.Replace(HTMLString, "<.*?>", String.Empty)
#End If
            HTMLString = Replace(HTMLString, vbTab, "")
            HTMLString = Replace(HTMLString, "&nbsp;", " ")
            Return HTMLString
        Catch

        End Try
        Return String.Empty
    End Function

    Public Shared Function ConvertHtmlToPlainText(ByVal html As String) As String
        Dim plainText = html
        Try
            Dim breaks As Object = New Text.RegularExpressions.Regex("<(br|BR)\s{0,1}\/{0,1}>", Text.RegularExpressions.RegexOptions.Multiline) ' Matches: <br>, <br/>, or <br />
            Dim stripHtml As Object = New Text.RegularExpressions.Regex("<[^>]*(>|$)", Text.RegularExpressions.RegexOptions.Multiline) ' Matches: <.*>
            Dim stripExtraLineBreaks As Object = New Text.RegularExpressions.Regex("(>|$)(\W|\n|\r)+<", Text.RegularExpressions.RegexOptions.Multiline) ' Matches: any instance of > or end-of-line followed by any non-text characters between > and <

            ' Entities are decoded first, so encoded markup such as "&lt;b&gt;" becomes a tag
            ' and is then stripped.
            plainText = System.Net.WebUtility.HtmlDecode(plainText)
            ' Runs before tags are removed: whitespace or punctuation between a ">" or line end
            ' and the next "<" is dropped, so "<p>A</p>\r\n  <p>B</p>" ends as "AB".
            plainText = stripExtraLineBreaks.Replace(plainText, "><")
            ' Each <br>, <br/> or <br /> becomes a newline; the strip pattern then also removes a
            ' tag left unclosed at the end of a line.
            plainText = breaks.Replace(plainText, Environment.NewLine)
            plainText = stripHtml.Replace(plainText, String.Empty)

            Return plainText
        Catch e As Exception
            Return html
        End Try
    End Function
End Class
