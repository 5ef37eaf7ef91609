// Stands in for DevExpress.XtraRichEdit.RichEditViewRepository (outside code that can't be had): the views of a rich-edit control.
namespace DevExpress.XtraRichEdit
{
    public class RichEditViewRepository
    {
        public RichEditView DraftView { get; } = new RichEditView();
        public RichEditView SimpleView { get; } = new RichEditView();
        public RichEditView PrintLayoutView { get; } = new RichEditView();
    }
}
