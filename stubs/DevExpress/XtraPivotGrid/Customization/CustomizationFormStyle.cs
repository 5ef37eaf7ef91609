// Stands in for DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle (outside code that can't be had): the
// look of a pivot grid's field list.
namespace DevExpress.XtraPivotGrid.Customization
{
    public enum CustomizationFormStyle { Simple, ExcelXP }
}
