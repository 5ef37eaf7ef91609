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

        private readonly TimeLineFieldCollection fields = new TimeLineFieldCollection();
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

        // The time scale's three tiers and how many show, kept as set.
        public TimescaleTier TopTier { get; } = new TimescaleTier();
        public TimescaleTier MiddleTier { get; } = new TimescaleTier();
        public TimescaleTier BottomTier { get; } = new TimescaleTier();
        public TimescaleTiers TimescaleTiers { get; set; } = TimescaleTiers.TwoTiers;

        private int timescaleValidationSuspended;

        /// <summary>Stops checking the tiers against each other while several are changed (nested).</summary>
        public void SuspendTimescaleValidation() { timescaleValidationSuspended++; }
        public void ResumeTimescaleValidation() { if (timescaleValidationSuspended > 0) timescaleValidationSuspended--; }

        private readonly TimeLineGroupCollection groups = new TimeLineGroupCollection();
        private readonly TimeLineFormatConditionCollection formatConditions = new TimeLineFormatConditionCollection();
        private readonly TimeLineItemCollection items = new TimeLineItemCollection();

        /// <summary>The fields the items are grouped by, outermost first.</summary>
        public TimeLineGroupCollection Groups { get { return groups; } }

        /// <summary>The images items meeting conditions show.</summary>
        public TimeLineFormatConditionCollection FormatConditions { get { return formatConditions; } }

        /// <summary>The items the timeline holds.</summary>
        public TimeLineItemCollection Items { get { return items; } }

        // The fields of the data source's items the timeline reads, and its look, kept as set.
        public string TextMember { get; set; } = "";
        public string StartTimeMember { get; set; } = "";
        public string EndTimeMember { get; set; } = "";
        public int RowHeight { get; set; } = 20;
        public int MaximumLabelLength { get; set; } = -1;
        public System.TimeSpan WorkStartTime { get; set; } = System.TimeSpan.FromHours(8);
        public System.TimeSpan WorkEndTime { get; set; } = System.TimeSpan.FromHours(17);
        public ItemsLineStyle ItemsLineStyle { get; set; }
        public ItemSizeMode ItemSizeMode { get; set; }
        public AllowItemDrag AllowItemDrag { get; set; }
        public GroupMode GroupMode { get; set; }
        public new BorderStyle BorderStyle { get; set; }
        public bool ShowLastGroupAsRowHeader { get; set; }
        public bool ShowItemsDurationBar { get; set; }

        public TimeLineFieldCollection Fields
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
                    fields.Add(new TimeLineField(p.Name));
        }
    }
}
