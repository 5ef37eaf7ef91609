// Stands in for DevExpress.XtraEditors.Repository.CalendarView (outside code that can't be had): the look of a
// date editor's drop-down calendar.
namespace DevExpress.XtraEditors.Repository
{
    public enum CalendarView
    {
        Default,
        Classic,
        Vista,
        TouchUI,
        Fluent
    }
}
