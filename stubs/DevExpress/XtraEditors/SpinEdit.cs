// Stands in for DevExpress.XtraEditors.SpinEdit: a number box with up/down buttons; Value and EditValue
// are the number shown.
namespace DevExpress.XtraEditors
{
    public class SpinEdit : System.Windows.Forms.NumericUpDown
    {
        public event System.EventHandler EditValueChanged;

        protected override void OnValueChanged(System.EventArgs e)
        {
            base.OnValueChanged(e);
            if (EditValueChanged != null)
                EditValueChanged(this, e);
        }

        private Repository.RepositoryItemSpinEdit properties;

        /// <summary>The editor's settings; its limits are the box's Minimum and Maximum.</summary>
        public Repository.RepositoryItemSpinEdit Properties
        {
            get { return properties ?? (properties = new Repository.RepositoryItemSpinEdit(this)); }
        }

        public object EditValue
        {
            get { return Value; }
            set { Value = System.Convert.ToDecimal(value); }
        }
    }
}
