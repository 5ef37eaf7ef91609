// Stands in for DevExpress.XtraEditors.TimeSpanEdit (outside code that can't be had): a text box that shows a time
// span as hours and minutes (and seconds where its mask has "ss"), takes a typed one when the box is left or Enter
// is pressed, keeps it within its settings' MinValue and MaxValue, and raises EditValueChanged when it changes.
namespace DevExpress.XtraEditors
{
    public class TimeSpanEdit : System.Windows.Forms.TextBox
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemTimeSpanEdit properties;
        private System.TimeSpan span = System.TimeSpan.Zero;

        public TimeSpanEdit()
        {
            ShowSpan();
        }

        /// <summary>The editor's settings (mask, buttons, least and greatest span, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemTimeSpanEdit Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemTimeSpanEdit()); }
        }

        /// <summary>The shown span.</summary>
        public System.TimeSpan TimeSpan
        {
            get { return span; }
            set
            {
                if (value < Properties.MinValue) value = Properties.MinValue;
                if (value > Properties.MaxValue) value = Properties.MaxValue;
                bool changed = value != span;
                span = value;
                ShowSpan();
                if (changed && EditValueChanged != null) EditValueChanged(this, System.EventArgs.Empty);
            }
        }

        /// <summary>The shown span as an object; null or DBNull sets it to zero, text is read as a span.</summary>
        public object EditValue
        {
            get { return span; }
            set
            {
                if (value == null || value is System.DBNull) TimeSpan = System.TimeSpan.Zero;
                else if (value is System.TimeSpan) TimeSpan = (System.TimeSpan)value;
                else TimeSpan = System.TimeSpan.Parse(System.Convert.ToString(value));
            }
        }

        /// <summary>Raised when the span changes.</summary>
        public event System.EventHandler EditValueChanged;

        protected override void OnLeave(System.EventArgs e)
        {
            ReadTyped();
            base.OnLeave(e);
        }

        protected override void OnKeyDown(System.Windows.Forms.KeyEventArgs e)
        {
            if (e.KeyCode == System.Windows.Forms.Keys.Enter) ReadTyped();
            base.OnKeyDown(e);
        }

        private void ReadTyped()
        {
            System.TimeSpan typed;
            if (System.TimeSpan.TryParse(Text.Trim(), out typed))
            {
                if (!Properties.AllowEditDays) typed = typed - System.TimeSpan.FromDays(typed.Days);
                TimeSpan = typed;
            }
            ShowSpan();
        }

        private void ShowSpan()
        {
            string mask = properties == null ? string.Empty : properties.Mask.EditMask;
            string shown = ((int)span.TotalHours).ToString("00") + ":" + span.Minutes.ToString("00");
            if (mask.Contains("ss")) shown += ":" + span.Seconds.ToString("00");
            Text = shown;
        }
    }
}
