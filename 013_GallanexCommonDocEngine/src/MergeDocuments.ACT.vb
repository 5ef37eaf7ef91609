Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports TXTextControl

' MergeDocuments.MergeTemplateACT, as in 015's copy (MergeDocuments.2.vb): the merge of a template of ACT!'s word
' processor in the text control, which MergeTemplate runs where that word processor is the user's default. 013 has no
' progress form (its ProgressBarClose closes nothing), so the progress steps are left out; the opportunity line-item
' table (ID 101) is merged only by 015's MergeACTVariableOpportunityLineItemsObject, not joined.
Partial Public Class MergeDocuments

    Private _TextControl1 As New TextControl
    Private _LoadSettings As New LoadSettings()

    Public Function MergeTemplateACT(ByVal TemplateNameAndPath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String, ByVal PreferencesPrint As PreferencesDataSet) As String

        Dim TextField As TextField
        Dim StreamType As StreamType
        Dim StreamTypeOrig As StreamType
        Dim saveSettings As SaveSettings
        Dim sTempFile As String
        Dim sDocExt As String
        Dim sNewDocExt As String

        Try

            sDocExt = TemplateNameAndPath.Substring(TemplateNameAndPath.LastIndexOf("."))

            ' The load format follows the template's extension and the save format follows
            ' SaveAsFileExt; any unlisted extension falls back to InternalUnicodeFormat.
            Select Case sDocExt.ToUpper
                Case ".PDF"
                    StreamTypeOrig = StreamType.AdobePDF
                Case ".HTM"
                    StreamTypeOrig = StreamType.HTMLFormat
                Case ".TPL"
                    StreamTypeOrig = StreamType.InternalUnicodeFormat
                Case ".WPA"
                    StreamTypeOrig = StreamType.InternalUnicodeFormat
                Case ".TXT"
                    StreamTypeOrig = StreamType.PlainText
                Case ".DOC"
                    StreamTypeOrig = StreamType.MSWord
                Case ".RTF"
                    StreamTypeOrig = StreamType.RichTextFormat
                Case ".XML"
                    StreamTypeOrig = StreamType.XMLFormat
                Case Else
                    StreamTypeOrig = StreamType.InternalUnicodeFormat
            End Select

            sNewDocExt = SaveAsFileExt.ToUpper
            Select Case sNewDocExt
                Case ".PDF"
                    StreamType = StreamType.AdobePDF
                Case ".HTM"
                    StreamType = StreamType.HTMLFormat
                Case ".TPL"
                    StreamType = StreamType.InternalUnicodeFormat
                Case ".WPA"
                    StreamType = StreamType.InternalUnicodeFormat
                Case ".TXT"
                    StreamType = StreamType.PlainText
                Case ".DOC"
                    StreamType = StreamType.MSWord
                Case ".RTF"
                    StreamType = StreamType.RichTextFormat
                Case ".XML"
                    StreamType = StreamType.XMLFormat
                Case Else
                    StreamType = StreamType.InternalUnicodeFormat
            End Select

            If System.IO.File.Exists(TemplateNameAndPath) Then
                ' The copy keeps the template's own extension, so with SaveAsFilePath "C:\Temp\",
                ' SaveAsFileName "Letter" and a ".tpl" template it is "C:\Temp\Letter.tpl".
                sTempFile = SaveAsFilePath & SaveAsFileName & TemplateNameAndPath.Substring(TemplateNameAndPath.LastIndexOf("."))
                System.IO.File.Copy(TemplateNameAndPath, sTempFile, True)
                _TextControl1.Load(sTempFile, StreamTypeOrig, _LoadSettings)

                'set the template settings so that if we are showning this template it will load using the original template settings
                TemplateLoadSettings = _LoadSettings
            Else
                MessageBox.Show("The template is missing: " & TemplateNameAndPath, "Template Missing", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                Return (String.Empty)
            End If

            For Each TextField In _TextControl1.TextFields
                ' Each field is resolved by its name, with its current text passed along to
                ' MergeACTField.
                TextField.Text = MergeACTField(TextField.Name, TextField.Text, Me.Entity, PreferencesPrint)
            Next

            ' Only the first target named "ACTEmailSubjectLine" is used; its Name becomes the
            ' e-mail subject.
            For Each DocumentTarget As DocumentTarget In _TextControl1.DocumentTargets
                If DocumentTarget.TargetName = "ACTEmailSubjectLine" Then
                    _EmailSubjectLine = DocumentTarget.Name
                    Exit For
                End If
            Next

            saveSettings = New SaveSettings

            'set the page margins
            _TextControl1.PageMargins = _LoadSettings.PageMargins

            _TextControl1.Save((SaveAsFilePath & SaveAsFileName & SaveAsFileExt), StreamType, saveSettings)
            Return (SaveAsFilePath & SaveAsFileName & SaveAsFileExt)

        Catch ex As System.Exception
            ' Messages starting with "Could not merge:" are shown to the user instead of being
            ' logged.
            If ex.Message.StartsWith("Could not merge:", StringComparison.Ordinal) Then
                MessageBox.Show(ex.Message, "Template error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return String.Empty
            Else
                LogError.Write(ex, "MergeTemplateACT")
                Return String.Empty
            End If
        End Try
    End Function

End Class
