// Stands in for DevExpress.XtraEditors.CheckedListBoxControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class CheckedListBoxControl : System.Windows.Forms.CheckedListBox
    {
        /// <summary>How the hot item is painted (kept).</summary>
        public HighlightStyle HighlightedItemStyle { get; set; }
    }
}
