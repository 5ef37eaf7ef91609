// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit: a SpinEdit's settings; the limits
// and the decimals (IsFloatValue) are those of the number box.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemSpinEdit : System.ComponentModel.ISupportInitialize
    {
        private readonly SpinEdit owner;
        private readonly DevExpress.XtraEditors.Controls.EditorButtonCollection buttons = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        internal RepositoryItemSpinEdit(SpinEdit owner) { this.owner = owner; }

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get { return buttons; } }

        public DevExpress.XtraEditors.Controls.EditValueChangedFiringMode EditValueChangedFiringMode { get; set; }

        public DevExpress.XtraEditors.Controls.TextEditStyles TextEditStyle
        {
            get { return owner.ReadOnly ? DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor : DevExpress.XtraEditors.Controls.TextEditStyles.Standard; }
            set { owner.ReadOnly = value != DevExpress.XtraEditors.Controls.TextEditStyles.Standard; }
        }

        /// <summary>False: whole numbers only.</summary>
        public bool IsFloatValue
        {
            get { return owner.DecimalPlaces > 0; }
            set { owner.DecimalPlaces = value ? 2 : 0; }
        }

        public decimal MaxValue { get { return owner.Maximum; } set { owner.Maximum = value; } }

        public decimal MinValue { get { return owner.Minimum; } set { owner.Minimum = value; } }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
