// Stands in for Janus.Windows.Schedule.Schedule: a control bound to a list of appointments whose
// Fields are the fields of that list.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
    public class Schedule : Control
    {
        private readonly List<string> fields = new List<string>();

        public object DataSource { get; set; }

        // The schedule's events that the views handle; the stand-in shows no appointments of its
        // own, so the user actions that raise them in the real control do not occur here.
        public event System.EventHandler SelectedDaysChanged;
        public event System.EventHandler CurrentOwnerChanged;
        public event System.EventHandler SelectedAppointmentsChanged;
        public event System.EventHandler<DrawScheduleAreaEventArgs> DrawScheduleArea;
        public event System.EventHandler<AppointmentEventArgs> AppointmentAdded;
        public event System.EventHandler<AppointmentEventArgs> AppointmentDoubleClick;
        public event System.EventHandler<AppointmentChangeCancelEventArgs> AppointmentChanging;
        public event System.EventHandler<AppointmentDragEventArgs> AppointmentDrag;
        public event System.EventHandler<DroppingAppointmentEventArgs> DroppingAppointment;
        public event System.EventHandler<AppointmentEventArgs> AppointmentDropped;

        public string DataMember { get; set; }

        private readonly ScheduleDateCollection dates = new ScheduleDateCollection { System.DateTime.Today };

        private ScheduleView view = ScheduleView.Day;

        /// <summary>The view; changing it lays the dates out again from Date.</summary>
        public ScheduleView View
        {
            get { return view; }
            set
            {
                view = value;
                Date = Date;
            }
        }

        /// <summary>The date the view starts from: one day, a (work) week from it, or the six weeks from
        /// the Sunday on or before the first of its month.</summary>
        public System.DateTime Date
        {
            get { return dates.Count == 0 ? System.DateTime.Today : dates[0]; }
            set
            {
                System.DateTime first = value.Date;
                int count = 1;
                switch (view)
                {
                    case ScheduleView.WorkWeek: count = 5; break;
                    case ScheduleView.Week: count = 7; break;
                    case ScheduleView.Month:
                        first = new System.DateTime(first.Year, first.Month, 1);
                        first = first.AddDays(-(int)first.DayOfWeek);
                        count = 42;
                        break;
                }
                dates.Clear();
                for (int i = 0; i < count; i++)
                    dates.Add(first.AddDays(i));
            }
        }

        /// <summary>Shows the next day, week or month.</summary>
        public void MoveNext()
        {
            Date = view == ScheduleView.Month ? Date.AddDays(14).AddMonths(1) : Date.AddDays(dates.Count == 5 ? 7 : System.Math.Max(1, dates.Count));
        }

        /// <summary>Shows the previous day, week or month.</summary>
        public void MovePrevious()
        {
            Date = view == ScheduleView.Month ? Date.AddDays(14).AddMonths(-1) : Date.AddDays(-(dates.Count == 5 ? 7 : System.Math.Max(1, dates.Count)));
        }

        private readonly ScheduleAppointmentCollection appointments = new ScheduleAppointmentCollection();

        public ScheduleAppointmentCollection Appointments
        {
            get { return appointments; }
        }

        /// <summary>The appointments on the date (those that start on it, or span it), earliest first.</summary>
        public ScheduleAppointment[] GetAppointmentsFromDate(System.DateTime date)
        {
            System.Collections.Generic.List<ScheduleAppointment> found = new System.Collections.Generic.List<ScheduleAppointment>();
            foreach (ScheduleAppointment a in appointments)
                if (a.StartTime.Date <= date.Date && (a.EndTime > a.StartTime ? a.EndTime : a.StartTime).Date >= date.Date)
                    found.Add(a);
            found.Sort(delegate (ScheduleAppointment x, ScheduleAppointment y) { return x.StartTime.CompareTo(y.StartTime); });
            return found.ToArray();
        }

        /// <summary>The number of weeks of dates shown.</summary>
        public int Weeks
        {
            get { return (dates.Count + 6) / 7; }
        }

        /// <summary>The dates the schedule shows, first first (today until others are set).</summary>
        public ScheduleDateCollection Dates
        {
            get { return dates; }
        }

        public List<string> Fields
        {
            get { return fields; }
        }

        /// <summary>Reads the field names of the data source's list.</summary>
        public void RetrieveFields()
        {
            fields.Clear();
            if (DataSource != null)
                foreach (PropertyDescriptor p in ListBindingHelper.GetListItemProperties(DataSource, DataMember, null))
                    fields.Add(p.Name);
        }
    }
}
