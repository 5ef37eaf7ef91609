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
        /// <summary>How the field summarises its values in the data area.</summary>
        public DevExpress.Data.PivotGrid.PivotSummaryType SummaryType { get; set; }
        /// <summary>How the field groups its values (dates by month, ...).</summary>
        public PivotGroupInterval GroupInterval { get; set; }
        /// <summary>The width of the field's column, in pixels.</summary>
        public int Width { get; set; } = 100;
    }
}
