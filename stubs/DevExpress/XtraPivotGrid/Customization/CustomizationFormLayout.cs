// Stands in for DevExpress.XtraPivotGrid.Customization.CustomizationFormLayout (outside code that can't be had): how
// the field list of a pivot grid lays out its areas.
namespace DevExpress.XtraPivotGrid.Customization
{
    public enum CustomizationFormLayout { StackedDefault, TopRightAndBottomLeft }
}
