// Stands in for DevExpress.XtraPivotGrid.PivotGridControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridControl : System.Windows.Forms.Control
    {
    }
}
