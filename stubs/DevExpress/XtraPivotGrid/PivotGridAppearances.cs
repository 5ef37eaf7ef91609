// Stands in for DevExpress.XtraPivotGrid.PivotGridAppearances (outside code that can't be had): the appearances of a pivot grid's header areas.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridAppearances
    {
        public DevExpress.Utils.AppearanceObject ColumnHeaderArea { get; } = new DevExpress.Utils.AppearanceObject();
        public DevExpress.Utils.AppearanceObject DataHeaderArea { get; } = new DevExpress.Utils.AppearanceObject();
        public DevExpress.Utils.AppearanceObject RowHeaderArea { get; } = new DevExpress.Utils.AppearanceObject();
        public DevExpress.Utils.AppearanceObject FilterHeaderArea { get; } = new DevExpress.Utils.AppearanceObject();
    }
}
