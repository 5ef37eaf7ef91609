// Stands in for DevExpress.XtraEditors.RadioGroup: a set of choices (Properties.Items) of which one is
// selected; EditValue is the selected choice's value.
namespace DevExpress.XtraEditors
{
    public class RadioGroup : System.Windows.Forms.Panel
    {
        private readonly DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup properties = new DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup();
        private int selectedIndex = -1;

        public event System.EventHandler EditValueChanged;
        public event System.EventHandler SelectedIndexChanged;

        public DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup Properties
        {
            get { return properties; }
        }

        /// <summary>The index of the selected choice, -1 for none.</summary>
        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                int index = value < 0 || value >= properties.Items.Count ? -1 : value;
                if (index == selectedIndex)
                    return;
                selectedIndex = index;
                if (SelectedIndexChanged != null)
                    SelectedIndexChanged(this, System.EventArgs.Empty);
                if (EditValueChanged != null)
                    EditValueChanged(this, System.EventArgs.Empty);
            }
        }

        /// <summary>The value of the selected choice; setting it selects the choice of that value.</summary>
        public object EditValue
        {
            get { return selectedIndex < 0 ? null : properties.Items[selectedIndex].Value; }
            set
            {
                for (int i = 0; i < properties.Items.Count; i++)
                    if (object.Equals(properties.Items[i].Value, value))
                    {
                        SelectedIndex = i;
                        return;
                    }
                SelectedIndex = -1;
            }
        }
    }
}
