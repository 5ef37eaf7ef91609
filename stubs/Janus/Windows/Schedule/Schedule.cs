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
