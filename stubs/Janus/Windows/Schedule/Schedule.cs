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
