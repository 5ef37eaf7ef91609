// Stands in for DevExpress.XtraRichEdit.RichEditBehaviorOptions (outside code that can't be had): how a
// rich-edit control behaves, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class RichEditBehaviorOptions
    {
        /// <summary>Where the control's font comes from (the document's defaults or the control's appearance).</summary>
        public RichEditBaseValueSource FontSource { get; set; }
    }
}
