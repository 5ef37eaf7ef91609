// Stands in for DevExpress.XtraEditors.Controls.CheckStyles (outside code that can't be had): how a
// CheckedListBoxControl's items are ticked; the values are those the project's code sets (-1 for radio buttons,
// -2 for check boxes).
namespace DevExpress.XtraEditors.Controls
{
    public enum CheckStyles
    {
        /// <summary>Check boxes: any number of items ticked.</summary>
        Standard = -2,
        /// <summary>Radio buttons: one item ticked at a time.</summary>
        Radio = -1
    }
}
