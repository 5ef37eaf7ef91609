// Stands in for DevExpress.XtraEditors.CheckedComboBoxEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class CheckedComboBoxEdit : System.Windows.Forms.ComboBox
    {
        private readonly DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit properties = new DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit();

        /// <summary>The editor's settings (the entries offered, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit Properties { get { return properties; } }

        /// <summary>The checked entries as shown, separated by commas (null sets none).</summary>
        public object EditValue
        {
            get { return Text; }
            set { Text = value == null || value is System.DBNull ? string.Empty : System.Convert.ToString(value); }
        }

        /// <summary>Raised when the drop-down closes (the checked entries are taken).</summary>
        public event DevExpress.XtraEditors.Controls.ClosedEventHandler Closed;

        protected override void OnDropDownClosed(System.EventArgs e)
        {
            base.OnDropDownClosed(e);
            if (Closed != null) Closed(this, new DevExpress.XtraEditors.Controls.ClosedEventArgs());
        }

        /// <summary>The drop-down offers the entries of Properties.Items.</summary>
        protected override void OnDropDown(System.EventArgs e)
        {
            string shown = Text;
            Items.Clear();
            foreach (object item in properties.Items)
                Items.Add(item);
            Text = shown;
            base.OnDropDown(e);
        }
    }
}
