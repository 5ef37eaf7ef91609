// Stands in for DevExpress.XtraPivotGrid.PivotGridOptionsCustomization (outside code that can't be had): what the
// user may do in a pivot grid's field list.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridOptionsCustomization
    {
        public Customization.CustomizationFormLayout CustomizationFormLayout { get; set; }
        public Customization.CustomizationFormStyle CustomizationFormStyle { get; set; }
        public bool AllowFilterInCustomizationForm { get; set; }
        public bool AllowSortInCustomizationForm { get; set; }
        public bool AllowCustomizationForm { get; set; } = true;
    }
}
