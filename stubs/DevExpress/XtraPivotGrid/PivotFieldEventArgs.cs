// Stands in for DevExpress.XtraPivotGrid.PivotFieldEventArgs (outside code that can't be had): the pivot field an
// event is about.
namespace DevExpress.XtraPivotGrid
{
    public class PivotFieldEventArgs : System.EventArgs
    {
        public PivotFieldEventArgs(PivotGridField field) { Field = field; }

        public PivotGridField Field { get; }
    }
}
