' Written from its caller, as no folder holds them: the document-name settings of the print-document
' button that its wizard wzdGetPrintDocument reads and saves (append the date, name the document from
' a field, and that field's entity and name).
Namespace CustomControls
    Partial Public Class ButtonPrintDocumentGallanex

        Public Property AppendDate As Boolean
        Public Property NameFromFields As Boolean
        Public Property DocEntityName As String = String.Empty
        Public Property DocEntityField As String = String.Empty

    End Class
End Namespace
