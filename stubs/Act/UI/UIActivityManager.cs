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

        /// <summary>ACT!'s Manage Resources window: the database's activity resources, listed.</summary>
        public void ManageResources(string name)
        {
            using (System.Windows.Forms.Form form = new System.Windows.Forms.Form())
            {
                form.Text = "Manage Resources";
                System.Windows.Forms.ListBox list = new System.Windows.Forms.ListBox();
                list.Dock = System.Windows.Forms.DockStyle.Fill;
                if (app.ActFramework.IsLoggedOn)
                    foreach (Act.Framework.ActivityResources.ActivityResource r in app.ActFramework.ActivityResources.GetResources()) list.Items.Add(r);
                form.Controls.Add(list);
                form.ShowDialog(app);
            }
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

        /// <summary>ACT opens its series dialog to apply an activity series template from this day. The stand-in holds
        /// no series templates, so there is none to apply: it shows the calendar's day view, where a series would start.</summary>
        public void ScheduleActivitySeries(System.DateTime start)
        {
            ShowCalendarDay(start.ToShortDateString());
        }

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

        /// <summary>Schedules an activity of this type with the current contact from start to end with these details, as the
        /// schedule dialog does when its defaults are accepted (OK), and saves it.</summary>
        public System.Windows.Forms.DialogResult ScheduleNewActivity(Act.Framework.Activities.ActivityType type, System.DateTime start, System.DateTime end, string details)
        {
            if (type == null) throw new System.ArgumentNullException("type");
            Act.Framework.Activities.ActivityTemplate a = app.ActFramework.Activities.CreateActivity(type, start, end);
            a.Details = details ?? "";
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> current = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            if (app.ApplicationState.CurrentContact != null) current.Add(app.ApplicationState.CurrentContact);
            a.ActivityContacts = new Act.Framework.Activities.ActivityContactCollection(new Act.Framework.Contacts.ContactList(current));
            a.Update();
            return System.Windows.Forms.DialogResult.OK;
        }

        /// <summary>Schedules an activity of this type with the current contact from start to end on this user's calendar.</summary>
        public void ScheduleNewActivity(Act.Framework.Activities.ActivityType type, System.DateTime start, System.DateTime end, Act.Framework.CalendarDelegates.CalendarDelegateGrantor organizer)
        {
            if (type == null) throw new System.ArgumentNullException("type");
            Act.Framework.Activities.ActivityTemplate a = app.ActFramework.Activities.CreateActivity(type, start, end, organizer);
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> current = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            if (app.ApplicationState.CurrentContact != null) current.Add(app.ApplicationState.CurrentContact);
            a.ActivityContacts = new Act.Framework.Activities.ActivityContactCollection(new Act.Framework.Contacts.ContactList(current));
            a.Update();
        }

        /// <summary>Schedules an activity of this type starting now for an hour with this regarding text and details; with
        /// noContacts it is scheduled with no contact, else with the current contact.</summary>
        public void ScheduleNewActivity(Act.Framework.Activities.ActivityType type, string regarding, string details, bool noContacts)
        {
            if (type == null) throw new System.ArgumentNullException("type");
            System.DateTime now = System.DateTime.Now;
            Act.Framework.Activities.ActivityTemplate a = app.ActFramework.Activities.CreateActivity(type, now, now.AddHours(1));
            a.Regarding = regarding ?? "";
            a.Details = details ?? "";
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> current = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            if (!noContacts && app.ApplicationState.CurrentContact != null) current.Add(app.ApplicationState.CurrentContact);
            a.ActivityContacts = new Act.Framework.Activities.ActivityContactCollection(new Act.Framework.Contacts.ContactList(current));
            a.Update();
        }

        /// <summary>Schedules an activity of this type with these contacts, starting now for an hour.</summary>
        public void ScheduleNewActivity(Act.Framework.Activities.ActivityType type, Act.Framework.Contacts.ContactList contacts)
        {
            System.DateTime now = System.DateTime.Now;
            ScheduleNewActivity(type, now, now.AddHours(1), contacts);
        }

        /// <summary>Schedules an activity of this type with this contact, starting now for an hour.</summary>
        public void ScheduleNewActivity(Act.Framework.Activities.ActivityType type, Act.Framework.Contacts.Contact contact)
        {
            ScheduleNewActivity(type, contact == null ? null : new Act.Framework.Contacts.ContactList(new[] { contact }));
        }

        /// <summary>Schedules an activity of this type starting now for an hour, linked to the record (its
        /// ID in the activity's idsField: CompanyIDs, GroupIDs or OpportunityIDs), with no contact.</summary>
        private void ScheduleNewActivityLinked(Act.Framework.Activities.ActivityType type, string idsField, Act.Framework.MutableEntities.MutableEntity entity)
        {
            if (type == null) throw new System.ArgumentNullException("type");
            if (entity == null) throw new System.ArgumentNullException("entity");
            System.DateTime now = System.DateTime.Now;
            Act.Framework.Activities.ActivityTemplate a = app.ActFramework.Activities.CreateActivity(type, now, now.AddHours(1));
            a.Record.Set(idsField, entity.ID.ToString());
            a.Update();
        }

        /// <summary>Schedules an activity of this type for the company (linked to it), starting now for an hour.</summary>
        public void ScheduleNewActivityForCompany(Act.Framework.Activities.ActivityType type, Act.Framework.Companies.Company company)
        { ScheduleNewActivityLinked(type, "CompanyIDs", company); }

        /// <summary>Schedules an activity of this type for the group (linked to it), starting now for an hour.</summary>
        public void ScheduleNewActivityForGroup(Act.Framework.Activities.ActivityType type, Act.Framework.Groups.Group group)
        { ScheduleNewActivityLinked(type, "GroupIDs", group); }

        /// <summary>Schedules an activity of this type from the opportunity (linked to it), starting now for an hour.</summary>
        public void ScheduleNewActivityFromOpportunity(Act.Framework.Activities.ActivityType type, Act.Framework.Opportunities.Opportunity opportunity)
        { ScheduleNewActivityLinked(type, "OpportunityIDs", opportunity); }

        /// <summary>Schedules an activity of this type with the current contact, starting now for an hour.</summary>
        public void ScheduleNewActivity(Act.Framework.Activities.ActivityType type) { ScheduleNewActivity(type, (Act.Framework.Contacts.ContactList)null); }

        /// <summary>The current week (Sunday 00:00 to Saturday 23:59:59) as the calendar shows it.</summary>
        public void CurrentWeek(ref System.DateTime start, ref System.DateTime end)
        {
            System.DateTime today = System.DateTime.Today;
            start = today.AddDays(-(int)today.DayOfWeek);
            end = start.AddDays(7).AddSeconds(-1);
        }

        /// <summary>The current month (the 1st 00:00 to the last day 23:59:59).</summary>
        public void CurrentMonth(ref System.DateTime start, ref System.DateTime end)
        {
            System.DateTime today = System.DateTime.Today;
            start = new System.DateTime(today.Year, today.Month, 1);
            end = start.AddMonths(1).AddSeconds(-1);
        }

        /// <summary>Un-clears a cleared activity, as ACT!'s question answered Yes: saved not cleared; Yes returned.</summary>
        public System.Windows.Forms.DialogResult UnClearActivity(Act.Framework.Activities.Activity activity)
        {
            if (activity == null) throw new System.ArgumentNullException("activity");
            activity.IsCleared = false;
            activity.Update();
            return System.Windows.Forms.DialogResult.Yes;
        }

        /// <summary>ACT!'s clear dialog with its defaults accepted: the activity is saved cleared; OK returned.</summary>
        public System.Windows.Forms.DialogResult ClearActivity(Act.Framework.Activities.Activity activity)
        {
            return ClearMultipleActivities(new[] { activity });
        }

        /// <summary>Clears every activity (each saved cleared), as ACT!'s clear dialog accepted; OK returned.</summary>
        public System.Windows.Forms.DialogResult ClearMultipleActivities(Act.Framework.Activities.Activity[] activities)
        {
            if (activities == null) throw new System.ArgumentNullException("activities");
            foreach (Act.Framework.Activities.Activity a in activities)
            {
                a.IsCleared = true;
                a.Update();
            }
            return System.Windows.Forms.DialogResult.OK;
        }

        /// <summary>ACT!'s own activity dialog, its changes accepted: the activity is saved as it stands and OK returned.</summary>
        public System.Windows.Forms.DialogResult EditActivity(Act.Framework.Activities.Activity activity, bool isNew)
        {
            if (activity == null) throw new System.ArgumentNullException("activity");
            activity.Update();
            return System.Windows.Forms.DialogResult.OK;
        }

        /// <summary>Shows the task list.</summary>
        public void DefaultView() { app.ShowView("Act.UI.ITaskView"); }

        /// <summary>ACT!'s Manage Activity Types dialog (on the named type; empty for the first), closed without changes: the
        /// activity types stay as the data file holds them.</summary>
        public void ManageActivityTypes(string activityTypeName) { }

        /// <summary>The calendar view (the current one when it is showing).</summary>
        public object GetCalendarView()
        {
            return app.CurrentView as ICalendarView ?? new ActView(app, "Act.UI.ICalendarView");
        }
    }
}
