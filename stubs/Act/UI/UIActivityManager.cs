// Stand-in for Act.UI.UIActivityManager: shows the calendar and the task list.
namespace Act.UI
{
    public class UIActivityManager
    {
        private readonly ActApplication app;

        internal UIActivityManager(ActApplication app) { this.app = app; }

        private void ShowCalendar(CalendarViewMode mode)
        {
            app.CalendarMode = mode;
            app.ShowView("Act.UI.ICalendarView");
        }

        public void ShowCalendarDay(string name) { ShowCalendar(CalendarViewMode.Day); }
        public void ShowCalendarWeek(string name) { ShowCalendar(CalendarViewMode.Week); }
        public void ShowCalendarWorkWeek(string name) { ShowCalendar(CalendarViewMode.WorkWeek); }
        public void ShowCalendarMonth(string name) { ShowCalendar(CalendarViewMode.Month); }

        /// <summary>Shows the task list.</summary>
        public void DefaultView() { app.ShowView("Act.UI.ITaskView"); }

        /// <summary>The calendar view (the current one when it is showing).</summary>
        public object GetCalendarView()
        {
            return app.CurrentView as ICalendarView ?? new ActView(app, "Act.UI.ICalendarView");
        }
    }
}
