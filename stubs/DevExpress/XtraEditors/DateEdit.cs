// Stands in for DevExpress.XtraEditors.DateEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class DateEdit : System.Windows.Forms.DateTimePicker
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemDateEdit properties;
        private bool empty;
        private System.Windows.Forms.DateTimePickerFormat shownFormat;
        private string shownCustomFormat;

        /// <summary>The editor's settings (buttons, calendar, mask, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemDateEdit Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()); }
        }

        /// <summary>The shown date; null when the editor is empty (set to null or to a date before the first
        /// one the box can show, as DevExpress' NullDate).</summary>
        public object EditValue
        {
            get { return empty ? null : (object)Value; }
            set
            {
                if (value == null || value is System.DBNull) { ShowEmpty(true); return; }
                System.DateTime date = System.Convert.ToDateTime(value);
                if (date < MinDate || date > MaxDate) { ShowEmpty(true); return; }
                Value = date;
                ShowEmpty(false);
            }
        }

        /// <summary>The shown date; DateTime.MinValue when empty.</summary>
        public System.DateTime DateTime
        {
            get { return empty ? System.DateTime.MinValue : Value; }
            set { EditValue = value; }
        }

        protected override void OnValueChanged(System.EventArgs eventargs)
        {
            ShowEmpty(false);
            base.OnValueChanged(eventargs);
            if (EditValueChanged != null) EditValueChanged(this, eventargs);
        }

        /// <summary>Raised when the shown date changes.</summary>
        public event System.EventHandler EditValueChanged;

        private void ShowEmpty(bool value)
        {
            if (value == empty) return;
            empty = value;
            if (empty)
            {
                shownFormat = Format;
                shownCustomFormat = CustomFormat;
                Format = System.Windows.Forms.DateTimePickerFormat.Custom;
                CustomFormat = " ";
            }
            else
            {
                CustomFormat = shownCustomFormat;
                Format = shownFormat;
            }
        }
    }
}
