// Stands in for Janus.Windows.EditControls.UIColorPicker (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIColorPicker : System.Windows.Forms.UserControl
    {
        /// <summary>Raised when the user asks for more colours than the picker shows.</summary>
        public event System.EventHandler MoreColorsButtonClick;

        protected virtual void OnMoreColorsButtonClick(System.EventArgs e)
        {
            if (MoreColorsButtonClick != null) MoreColorsButtonClick(this, e);
        }

        private System.Drawing.Color selectedColor;

        /// <summary>The colour chosen; a change raises SelectedColorChanged.</summary>
        public System.Drawing.Color SelectedColor
        {
            get { return selectedColor; }
            set
            {
                if (selectedColor == value) return;
                selectedColor = value;
                if (SelectedColorChanged != null) SelectedColorChanged(this, System.EventArgs.Empty);
            }
        }

        public event System.EventHandler SelectedColorChanged;

        /// <summary>The colours the picker offers, and in how many columns.</summary>
        public System.Collections.Generic.List<UIColorEntry> ColorEntries { get; } = new System.Collections.Generic.List<UIColorEntry>();
        public int Columns { get; set; } = 8;

        /// <summary>Raised when the user picks the automatic colour.</summary>
        public event System.EventHandler AutomaticButtonClick;

        protected virtual void OnAutomaticButtonClick(System.EventArgs e)
        {
            SelectedColor = AutomaticColor;
            if (AutomaticButtonClick != null) AutomaticButtonClick(this, e);
        }

        // Settings kept as set.
        public string AutomaticButtonText { get; set; }
        public System.Drawing.Color AutomaticColor { get; set; }
        public new Janus.Windows.UI.BorderStyle BorderStyle { get; set; }
        public System.Drawing.Size ColorItemSize { get; set; }
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public System.Drawing.Color OfficeCustomColor { get; set; }
        public bool ShowMoreColorsButton { get; set; } = true;
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }
    }
}
