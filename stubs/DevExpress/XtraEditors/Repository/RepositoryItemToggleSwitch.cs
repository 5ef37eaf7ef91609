// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch (outside code that can't be had): a
// toggle switch's settings (ToggleSwitch.Properties): the texts shown for on and off, its look and feel (the mask
// colour tints the switch) and appearance (applied when initialisation ends).
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemToggleSwitch : System.ComponentModel.ISupportInitialize
    {
        private readonly DevExpress.XtraEditors.ToggleSwitch owner;
        private readonly DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel();
        private string onText = "On";
        private string offText = "Off";
        private int initLevel;

        public RepositoryItemToggleSwitch(DevExpress.XtraEditors.ToggleSwitch owner)
        {
            this.owner = owner;
        }

        /// <summary>The text shown while the switch is on.</summary>
        public string OnText
        {
            get { return onText; }
            set { onText = value; owner.ShowStateText(); }
        }

        /// <summary>The text shown while the switch is off.</summary>
        public string OffText
        {
            get { return offText; }
            set { offText = value; owner.ShowStateText(); }
        }

        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }

        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();

        /// <summary>Where the switch's glyph sits, as set.</summary>
        public DevExpress.Utils.HorzAlignment GlyphAlignment { get; set; }

        /// <summary>Where the content is aligned, as set.</summary>
        public DevExpress.Utils.HorzAlignment ContentAlignment { get; set; }

        public bool AutoHeight { get; set; } = true;

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        public void BeginInit() { initLevel++; }

        public void EndInit()
        {
            if (initLevel > 0) initLevel--;
            if (initLevel != 0) return;
            if (Appearance.Options.UseBackColor) owner.BackColor = Appearance.BackColor;
            if (Appearance.Options.UseForeColor) owner.ForeColor = Appearance.ForeColor;
            if (Appearance.Options.UseFont && Appearance.Font != null) owner.Font = Appearance.Font;
        }
    }
}
