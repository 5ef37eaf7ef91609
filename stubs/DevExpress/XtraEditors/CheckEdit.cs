// Stands in for DevExpress.XtraEditors.CheckEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class CheckEdit : System.Windows.Forms.CheckBox
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit properties;

        public DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit(this)); }
        }

        /// <summary>The edited value: whether the box is checked (Nothing or DBNull unchecks it).</summary>
        public object EditValue
        {
            get { return Checked; }
            set { Checked = value != null && value != System.DBNull.Value && System.Convert.ToBoolean(value); }
        }
    }
}
