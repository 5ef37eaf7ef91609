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
        public Timescale TopTier { get; } = new TimescaleTier();
        public Timescale MiddleTier { get; } = new TimescaleTier();
        public Timescale BottomTier { get; } = new TimescaleTier();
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

        // Settings the views set and read back, kept as set.
        public bool AcceptsTab { get; set; }
        public bool AllowEdit { get; set; } = true;
        public bool MultiSelect { get; set; } = true;
        public bool ShowLabel { get; set; } = true;
        public int IntervalSize { get; set; } = 60;
        public int RowHeaderWidth { get; set; } = 120;
        public System.DateTime MaxDate { get; set; } = System.DateTime.MaxValue;
        public System.Drawing.Color FlatBorderColor { get; set; } = System.Drawing.SystemColors.ControlDark;
        public System.Drawing.Color OfficeCustomColor { get; set; } = System.Drawing.Color.Empty;
        public OfficeScrollBarStyle OfficeScrollBarStyle { get; set; }
        public ThemedArea ThemedAreas { get; set; }
        public VisualStyle VisualStyle { get; set; }
        public GridLines GridLines { get; set; }
        public GridLineStyle GridLineStyle { get; set; }
        public TimeFormat TimeFormat { get; set; }
        public DayOfWeek WorkWeek { get; set; } = DayOfWeek.Monday | DayOfWeek.Tuesday | DayOfWeek.Wednesday | DayOfWeek.Thursday | DayOfWeek.Friday;
        public System.DayOfWeek FirstDayOfWeek { get; set; } = System.DayOfWeek.Sunday;
        public System.Globalization.CalendarWeekRule WeekRule { get; set; } = System.Globalization.CalendarWeekRule.FirstDay;
        public string ToolTipMember { get; set; } = "";
        public System.Drawing.Font TooltipFont { get; set; }
        public ImageList ImageList { get; set; }
        public MonthCalendar DropDownCalendar { get; } = new MonthCalendar();
        public ScrollBarStyle ScrollBarStyle { get; } = new ScrollBarStyle();
        public TimeLineLayoutCollection Layouts { get; } = new TimeLineLayoutCollection();
        public WorkingHoursSchema WorkingHourSchema { get; } = new WorkingHoursSchema();
        public TimeLineFormatStyle ItemsFormatStyle { get; } = new TimeLineFormatStyle();
        public TimeLineFormatStyle ItemsBarFormatStyle { get; } = new TimeLineFormatStyle();

        /// <summary>The areas the program draws itself, through DrawTimeLineArea.</summary>
        public OwnerDrawnArea OwnerDrawnArea { get; set; }

        /// <summary>Raised for each item bar while OwnerDrawnArea is ItemsBarFormatStyle.</summary>
        public event System.EventHandler<DrawTimeLineAreaEventArgs> DrawTimeLineArea;

        /// <summary>The last date shown: FirstDate and VisiblePeriod.</summary>
        public System.DateTime LastDate { get { return FirstDate + VisiblePeriod; } }

        /// <summary>The items selected (clicked).</summary>
        public List<TimeLineItem> SelectedItems { get; } = new List<TimeLineItem>();

        /// <summary>The span of dates selected (the day clicked).</summary>
        public DateRange SelectedRange { get; } = new DateRange(System.DateTime.Today, System.DateTime.Today.AddDays(1));

        /// <summary>Shows the date: FirstDate moves to its day when it lies outside the shown period.</summary>
        public void EnsureVisible(System.DateTime date)
        {
            if (date >= FirstDate && date <= LastDate) return;
            FirstDate = date.Date;
            if (LastDateChanged != null) LastDateChanged(this, System.EventArgs.Empty);
            Invalidate();
        }

        /// <summary>Reads the items again from the data source: one item for each record, with its start, end
        /// and text from StartTimeMember, EndTimeMember and TextMember and every field as a value.</summary>
        public void Refetch()
        {
            System.Collections.IEnumerable list = ListBindingHelper.GetList(DataSource, DataMember) as System.Collections.IEnumerable;
            if (list == null) return;
            items.Clear();
            foreach (object record in list)
            {
                TimeLineItem item = new TimeLineItem();
                item.Tag = record;
                foreach (PropertyDescriptor p in TypeDescriptor.GetProperties(record))
                {
                    object value;
                    try { value = p.GetValue(record); } catch { continue; }
                    item.SetValue(p.Name, value);
                    if (string.Equals(p.Name, StartTimeMember, System.StringComparison.OrdinalIgnoreCase) && value is System.DateTime) item.StartTime = (System.DateTime)value;
                    if (string.Equals(p.Name, EndTimeMember, System.StringComparison.OrdinalIgnoreCase) && value is System.DateTime) item.EndTime = (System.DateTime)value;
                    if (string.Equals(p.Name, TextMember, System.StringComparison.OrdinalIgnoreCase)) item.Text = System.Convert.ToString(value);
                }
                items.Add(item);
            }
            Invalidate();
        }

        /// <summary>The group rows: one for each value the items have in the first group's field.</summary>
        public TimeLineGroupRow[] GetGroupRows()
        {
            List<TimeLineGroupRow> rows = new List<TimeLineGroupRow>();
            if (groups.Count == 0 || groups[0].Field == null) return rows.ToArray();
            TimeLineGroup group = groups[0];
            foreach (TimeLineItem item in items)
            {
                object value = item.GetValue(group.Field.Key);
                TimeLineGroupRow row = rows.Find(r => Equals(r.Value, value));
                if (row == null) { row = new TimeLineGroupRow(group, value); rows.Add(row); }
                row.Items.Add(item);
                item.ParentRow = row;
            }
            return rows.ToArray();
        }

        // Layout: each item is a bar on its own row, placed along the shown period by its start and end.
        private System.Drawing.Rectangle ItemBounds(int index, TimeLineItem item)
        {
            double span = System.Math.Max(1.0, VisiblePeriod.TotalMinutes);
            int width = System.Math.Max(1, ClientSize.Width);
            int x1 = (int)((item.StartTime - FirstDate).TotalMinutes / span * width);
            int x2 = (int)((item.EndTime - FirstDate).TotalMinutes / span * width);
            return new System.Drawing.Rectangle(x1, index * RowHeight, System.Math.Max(4, x2 - x1), RowHeight - 2);
        }

        private System.Drawing.Point MousePoint()
        {
            return PointToClient(MousePosition);
        }

        /// <summary>The item under the mouse, or null.</summary>
        public TimeLineItem GetItemAt()
        {
            System.Drawing.Point p = MousePoint();
            for (int i = 0; i < items.Count; i++)
                if (ItemBounds(i, items[i]).Contains(p)) return items[i];
            return null;
        }

        /// <summary>The date and time at the mouse's place along the shown period.</summary>
        public System.DateTime GetDateTimeAt()
        {
            int width = System.Math.Max(1, ClientSize.Width);
            return FirstDate.AddMinutes(VisiblePeriod.TotalMinutes * MousePoint().X / width);
        }

        /// <summary>What lies under the mouse: an item or the background.</summary>
        public TimeLineArea HitTest()
        {
            return GetItemAt() != null ? TimeLineArea.Item : TimeLineArea.Background;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            TimeLineItem item = GetItemAt();
            SelectedItems.Clear();
            if (item != null) SelectedItems.Add(item);
            System.DateTime day = GetDateTimeAt().Date;
            SelectedRange.Start = day;
            SelectedRange.End = day.AddDays(1);
            base.OnMouseDown(e);
        }

        /// <summary>Draws the item bars (through DrawTimeLineArea where the program draws them).</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            System.Drawing.Color back = ItemsBarFormatStyle.BackColor.IsEmpty ? System.Drawing.SystemColors.Highlight : ItemsBarFormatStyle.BackColor;
            System.Drawing.Color fore = ItemsFormatStyle.ForeColor.IsEmpty ? ForeColor : ItemsFormatStyle.ForeColor;
            using (System.Drawing.SolidBrush foreBrush = new System.Drawing.SolidBrush(fore))
            {
                for (int i = 0; i < items.Count; i++)
                {
                    DrawTimeLineAreaEventArgs args = new DrawTimeLineAreaEventArgs(e.Graphics, ItemBounds(i, items[i]), items[i], OwnerDrawnArea.ItemsBarFormatStyle, back, foreBrush);
                    if (OwnerDrawnArea == OwnerDrawnArea.ItemsBarFormatStyle && DrawTimeLineArea != null) DrawTimeLineArea(this, args);
                    if (args.Handled) continue;
                    args.PaintBackground();
                    e.Graphics.DrawString(items[i].Text ?? "", Font, foreBrush, args.Bounds);
                }
            }
        }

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
