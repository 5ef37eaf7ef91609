// Stands in for DevExpress.XtraEditors.ToggleSwitch (outside code that can't be had): an on/off switch, drawn as a
// push-like check box whose text is the on or off text of its settings, tinted with its mask colour; IsOn is its
// state and Toggled is raised when the state changes.
namespace DevExpress.XtraEditors
{
    public class ToggleSwitch : System.Windows.Forms.CheckBox
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch properties;

        public ToggleSwitch()
        {
            Appearance = System.Windows.Forms.Appearance.Button;
            TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            ShowStateText();
        }

        /// <summary>The switch's settings: on and off texts, look and feel, appearance.</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch(this)); }
        }

        /// <summary>True when the switch is on.</summary>
        public bool IsOn
        {
            get { return Checked; }
            set { Checked = value; }
        }

        /// <summary>Raised when the switch is turned on or off.</summary>
        public event System.EventHandler Toggled;

        protected override void OnCheckedChanged(System.EventArgs e)
        {
            base.OnCheckedChanged(e);
            ShowStateText();
            if (Toggled != null) Toggled(this, e);
        }

        /// <summary>Shows the on or off text of the current state.</summary>
        internal void ShowStateText()
        {
            Text = IsOn ? Properties.OnText : Properties.OffText;
        }

        /// <summary>Paints the switch tinted with its look and feel's mask colour, where one is set.</summary>
        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            System.Drawing.Color mask = Properties.LookAndFeel.SkinMaskColor;
            if (!mask.IsEmpty && BackColor != mask) BackColor = mask;
            base.OnPaint(e);
        }

        /// <summary>The border drawn round the switch, as set.</summary>
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        /// <summary>Whether a layout control sizes the switch to its content, as set.</summary>
        public bool AutoSizeInLayoutControl { get; set; }
    }
}
