// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup: a RadioGroup's settings, its
// choices and the number of columns they are laid out in.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemRadioGroup : System.ComponentModel.ISupportInitialize
    {
        private readonly DevExpress.XtraEditors.Controls.RadioGroupItemCollection items = new DevExpress.XtraEditors.Controls.RadioGroupItemCollection();

        public DevExpress.XtraEditors.Controls.RadioGroupItemCollection Items
        {
            get { return items; }
        }

        /// <summary>The columns the choices are laid out in; 0 puts them all on one row.</summary>
        public int Columns { get; set; }

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        private readonly DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel();

        /// <summary>The paint style (skin) of the group, as set.</summary>
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
