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

        /// <summary>Raised after the calendar shows a day, week, work week or month.</summary>
        public event System.EventHandler OnViewDayCalendar;
        public event System.EventHandler OnViewWeekCalendar;
        public event System.EventHandler OnViewWorkWeekCalendar;
        public event System.EventHandler OnViewMonthCalendar;
        /// <summary>Raised when the calendar goes to today (the stand-in has no such command yet).</summary>
        public event System.EventHandler OnViewToday;

        public void ShowCalendarDay(string name) { ShowCalendar(CalendarViewMode.Day); if (OnViewDayCalendar != null) OnViewDayCalendar(this, System.EventArgs.Empty); }
        public void ShowCalendarWeek(string name) { ShowCalendar(CalendarViewMode.Week); if (OnViewWeekCalendar != null) OnViewWeekCalendar(this, System.EventArgs.Empty); }
        public void ShowCalendarWorkWeek(string name) { ShowCalendar(CalendarViewMode.WorkWeek); if (OnViewWorkWeekCalendar != null) OnViewWorkWeekCalendar(this, System.EventArgs.Empty); }
        public void ShowCalendarMonth(string name) { ShowCalendar(CalendarViewMode.Month); if (OnViewMonthCalendar != null) OnViewMonthCalendar(this, System.EventArgs.Empty); }

        /// <summary>Schedules an activity of this type with these contacts (the current contact where none
        /// are given) from start to end, as the schedule dialog does when its defaults are accepted, and
        /// saves it; the calendar and task list show it.</summary>
        public void ScheduleNewActivity(Act.Framework.Activities.ActivityType type, System.DateTime start, System.DateTime end, Act.Framework.Contacts.ContactList contacts)
        {
            if (type == null) throw new System.ArgumentNullException("type");
            Act.Framework.Activities.ActivityTemplate a = app.ActFramework.Activities.CreateActivity(type);
            a.StartTime = start;
            a.EndTime = end;
            if (contacts == null || contacts.Count == 0)
            {
                System.Collections.Generic.List<Act.Framework.Contacts.Contact> current = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
                if (app.ApplicationState.CurrentContact != null) current.Add(app.ApplicationState.CurrentContact);
                contacts = new Act.Framework.Contacts.ContactList(current);
            }
            a.ActivityContacts = new Act.Framework.Activities.ActivityContactCollection(contacts);
            a.Update();
        }

        /// <summary>Schedules an activity of this type with these contacts, starting now for an hour.</summary>
        public void ScheduleNewActivity(Act.Framework.Activities.ActivityType type, Act.Framework.Contacts.ContactList contacts)
        {
            System.DateTime now = System.DateTime.Now;
            ScheduleNewActivity(type, now, now.AddHours(1), contacts);
        }

        /// <summary>Schedules an activity of this type with the current contact, starting now for an hour.</summary>
        public void ScheduleNewActivity(Act.Framework.Activities.ActivityType type) { ScheduleNewActivity(type, null); }

        /// <summary>Shows the task list.</summary>
        public void DefaultView() { app.ShowView("Act.UI.ITaskView"); }

        /// <summary>The calendar view (the current one when it is showing).</summary>
        public object GetCalendarView()
        {
            return app.CurrentView as ICalendarView ?? new ActView(app, "Act.UI.ICalendarView");
        }
    }
}
