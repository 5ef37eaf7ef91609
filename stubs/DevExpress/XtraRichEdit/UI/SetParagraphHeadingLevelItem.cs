// Stands in for DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar button for one heading level.
namespace DevExpress.XtraRichEdit.UI
{
    public class SetParagraphHeadingLevelItem : DevExpress.XtraBars.BarButtonItem
    {
        /// <summary>The outline level the item gives a paragraph, as set.</summary>
        public int OutlineLevel { get; set; }
    }
}
