// Stands in for DevExpress.XtraRichEdit.RichEditControlOptions (outside code that can't be had): a rich-edit control's settings, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class RichEditControlOptions
    {
        public AutoCorrectOptions AutoCorrect { get; } = new AutoCorrectOptions();
        public DocumentCapabilitiesOptions DocumentCapabilities { get; } = new DocumentCapabilitiesOptions();
        public DocumentSaveOptions DocumentSaveOptions { get; } = new DocumentSaveOptions();
        public HorizontalRulerOptions HorizontalRuler { get; } = new HorizontalRulerOptions();
        public RichEditDocumentExportOptions Export { get; } = new RichEditDocumentExportOptions();
        public FieldOptions Fields { get; } = new FieldOptions();
        public ScrollbarOptions VerticalScrollbar { get; } = new ScrollbarOptions();
        public RichEditBehaviorOptions Behavior { get; } = new RichEditBehaviorOptions();
        public PrintingOptions Printing { get; } = new PrintingOptions();
    }
}
