// Stand-in for DevExpress.XtraEditors.SplitContainerControl: two panels with a splitter between them,
// as the WinForms SplitContainer.
namespace DevExpress.XtraEditors
{
    public class SplitContainerControl : System.Windows.Forms.SplitContainer
    {
        /// <summary>The distance of the splitter from the first panel's edge.</summary>
        public int SplitterPosition { get { return SplitterDistance; } set { SplitterDistance = value; } }
    }
}
