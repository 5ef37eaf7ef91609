// Stands in for Janus.Windows.TimeLine.TimeLine: a control bound to a list of items whose Fields are
// the fields of that list; LayoutData is its saved layout text.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine
{
    public class TimeLine : Control
    {
        public event System.EventHandler<Janus.Windows.TimeLine.ItemChangeEventArgs> ItemChanged;
        public event System.EventHandler<Janus.Windows.TimeLine.ItemChangeCancelEventArgs> ItemChanging;
        public event System.EventHandler<Janus.Windows.TimeLine.DroppingItemEventArgs> DroppingItem;
        public event System.EventHandler LastDateChanged;

        private readonly List<string> fields = new List<string>();
        private string layoutData = "";

        public object DataSource { get; set; }

        /// <summary>The first date shown.</summary>
        public System.DateTime FirstDate { get; set; } = System.DateTime.Today;

        /// <summary>How far the shown period reaches from FirstDate.</summary>
        public System.TimeSpan VisiblePeriod { get; set; } = System.TimeSpan.FromDays(7);

        /// <summary>Shows the next period: FirstDate moves on by VisiblePeriod.</summary>
        public void MoveNext()
        {
            FirstDate = FirstDate + VisiblePeriod;
            if (LastDateChanged != null) LastDateChanged(this, System.EventArgs.Empty);
        }

        /// <summary>Shows the previous period.</summary>
        public void MovePrevious()
        {
            FirstDate = FirstDate - VisiblePeriod;
            if (LastDateChanged != null) LastDateChanged(this, System.EventArgs.Empty);
        }

        public string DataMember { get; set; }

        public List<string> Fields
        {
            get { return fields; }
        }

        public string LayoutData
        {
            get { return layoutData; }
            set { layoutData = value ?? ""; }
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
