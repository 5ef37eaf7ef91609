// Stands in for DevExpress.XtraPivotGrid.PivotShowButtonModeEnum (outside code that can't be had): where a pivot grid
// shows its field value buttons.
namespace DevExpress.XtraPivotGrid
{
    public enum PivotShowButtonModeEnum { Default, ShowForFocusedCell }
}
