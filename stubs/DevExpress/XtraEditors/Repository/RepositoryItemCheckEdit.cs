// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit (outside code that can't be had): a check
// editor's settings (CheckEdit.Properties). The caption is the box's text; the appearance in use is applied to the
// box when initialisation ends.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemCheckEdit : System.ComponentModel.ISupportInitialize
    {
        private readonly System.Windows.Forms.Control owner;
        private int initLevel;

        public RepositoryItemCheckEdit(System.Windows.Forms.Control owner)
        {
            this.owner = owner;
        }

        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();

        public string Caption
        {
            get { return owner.Text; }
            set { owner.Text = value; }
        }

        public void BeginInit()
        {
            initLevel++;
        }

        public void EndInit()
        {
            if (initLevel > 0) initLevel--;
            if (initLevel == 0) ApplyAppearance();
        }

        internal void ApplyAppearance()
        {
            if (Appearance.Options.UseBackColor) owner.BackColor = Appearance.BackColor;
            if (Appearance.Options.UseForeColor) owner.ForeColor = Appearance.ForeColor;
            if (Appearance.Options.UseFont && Appearance.Font != null) owner.Font = Appearance.Font;
        }
    }
}
