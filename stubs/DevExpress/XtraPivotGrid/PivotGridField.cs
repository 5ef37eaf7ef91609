// Stands in for DevExpress.XtraPivotGrid.PivotGridField (outside code that can't be had): a column of the data
// source placed in an area of the pivot grid.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridField : System.ComponentModel.Component
    {
        public PivotGridField() { }
        public PivotGridField(string fieldName, PivotArea area) { FieldName = fieldName; Area = area; Caption = fieldName; }

        public string FieldName { get; set; }
        public PivotArea Area { get; set; }
        /// <summary>The position of the field in its area.</summary>
        public int AreaIndex { get; set; }
        public string Caption { get; set; }
        public string Name { get; set; }
    }
}
