// Stands in for DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition (outside code that can't be had): a rule that
// styles the cells of a pivot field.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridStyleFormatCondition
    {
        public string FieldName { get; set; }
    }
}
