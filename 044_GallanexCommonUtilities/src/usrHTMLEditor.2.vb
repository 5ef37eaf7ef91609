' Wraps a rich-text editing control in a user control and exposes its content as RTF, as full
' HTML, or as a single inline-styled span fragment. The constructor and the empty-document handler
' both apply the same default character formatting, which is Arial 10 and not bold, with the font
' source set to the control. The empty-document handler also sets a white background, which the
' span export later strips out.
Partial Public Class usrHTMLEditor
    Inherits System.Windows.Forms.UserControl

  Friend WithEvents RichEditControl1 As DevExpress.XtraRichEdit.RichEditControl
  Friend WithEvents FloatingObjectBringInFrontOfTextItem1 As DevExpress.XtraRichEdit.UI.FloatingObjectBringInFrontOfTextItem
  Friend WithEvents FloatingObjectSendBackwardSubItem1 As DevExpress.XtraRichEdit.UI.FloatingObjectSendBackwardSubItem
  Friend WithEvents FloatingObjectSendBackwardItem1 As DevExpress.XtraRichEdit.UI.FloatingObjectSendBackwardItem
  Friend WithEvents FloatingObjectSendToBackItem1 As DevExpress.XtraRichEdit.UI.FloatingObjectSendToBackItem
  Friend WithEvents FloatingObjectSendBehindTextItem1 As DevExpress.XtraRichEdit.UI.FloatingObjectSendBehindTextItem
  Friend WithEvents RichEditBarController1 As DevExpress.XtraRichEdit.UI.RichEditBarController

#Region " Public Methods "

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.RichEditControl1.Options.Behavior.FontSource = DevExpress.XtraRichEdit.RichEditBaseValueSource.Control
    ' These defaults are set before CreateNewDocument so that the new document starts with them.
    Me.RichEditControl1.Document.DefaultCharacterProperties.FontName = "Arial"
    Me.RichEditControl1.Document.DefaultCharacterProperties.FontSize = 10.0F
    Me.RichEditControl1.Document.DefaultCharacterProperties.Bold = False
    Me.RichEditControl1.CreateNewDocument()

  End Sub

#End Region

#Region " Public Properties "

  Public Property TextRTF() As String
    'Return Formatted Text
    Get
      Return Me.RichEditControl1.RtfText
    End Get

    'Set Formatted Text
    Set(ByVal Value As String)
      Me.RichEditControl1.RtfText = Value
    End Set
  End Property

  Public Property TextHTML() As String
    'Return HTML
    Get
      Return Me.RichEditControl1.HtmlText()
    End Get

    'Set HTML
    Set(ByVal Value As String)
      Me.RichEditControl1.HtmlText = Value
    End Set
  End Property

  Public ReadOnly Property TextSPAN() As String
    'Returns HTML for only styled span
    Get
      Try
        Dim strReturn As String = Me.RichEditControl1.HtmlText()

        'Create exporter options.
        Dim exporterOptions As New DevExpress.XtraRichEdit.Export.HtmlDocumentExporterOptions()
        ' Set up options.
        exporterOptions.ExportRootTag = DevExpress.XtraRichEdit.Export.Html.ExportRootTag.Html
        exporterOptions.CssPropertiesExportType = DevExpress.XtraRichEdit.Export.Html.CssPropertiesExportType.Inline
        ' With inline CSS and default character properties exported, each span carries the font
        ' settings in its style attribute rather than relying on a stylesheet.
        exporterOptions.DefaultCharacterPropertiesExportToCss = True

        exporterOptions.ExportRootTag = DevExpress.XtraRichEdit.Export.Html.ExportRootTag.Body

        'Create the exporter.
        Dim exporter As New DevExpress.XtraRichEdit.Export.Html.HtmlExporter(Me.RichEditControl1.Model, exporterOptions)
        'Export.
        strReturn = exporter.Export()
        ' Keeps the text from the first "<span " up to, but not including, the last "</p>". For
        ' example, "<body><p><span style=..>Hi</span></p></body>" becomes "<span
        ' style=..>Hi</span>". If either marker is missing, IndexOf gives -1, Substring throws,
        ' and the exception is rethrown below.
        strReturn = strReturn.Substring(strReturn.IndexOf("<span "), strReturn.LastIndexOf("</p>") - strReturn.IndexOf("<span "))
        ' The white BackColor set in EmptyDocumentCreated is exported as this style, so it is
        ' removed to keep it out of the returned fragment.
        If strReturn.Contains("background-color:#FFFFFF;") Then
          strReturn = strReturn.Replace("background-color:#FFFFFF;", "")
        End If

        Return strReturn
      Catch oExcept As Exception
        Throw oExcept
      End Try
    End Get
  End Property

#End Region

#Region " Private Events "

  Private Sub RichEditControl1_DocumentLoaded() Handles RichEditControl1.DocumentLoaded

  End Sub

  ''' <summary>
  ''' Reapplies the constructor's defaults whenever the control creates an empty document, and adds
  ''' a white back color to them.
  ''' </summary>
  Private Sub RichEditControl1_EmptyDocumentCreated() Handles RichEditControl1.EmptyDocumentCreated
    Me.RichEditControl1.Options.Behavior.FontSource = DevExpress.XtraRichEdit.RichEditBaseValueSource.Control
    Me.RichEditControl1.Document.DefaultCharacterProperties.FontName = "Arial"
    Me.RichEditControl1.Document.DefaultCharacterProperties.FontSize = 10.0F
    Me.RichEditControl1.Document.DefaultCharacterProperties.Bold = False
    Me.RichEditControl1.Document.DefaultCharacterProperties.BackColor = System.Drawing.Color.White
  End Sub

#End Region

End Class
