// Stands in for DevExpress.XtraPivotGrid.PivotGridGroup (outside code that can't be had): fields of a pivot grid that
// move together (an OLAP hierarchy when Hierarchy is set).
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridGroup
    {
        public string Hierarchy { get; set; }
    }
}
