// Stands in for Janus.Windows.EditControls.UIColorButton (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIColorButton : System.Windows.Forms.Button
    {
        public event System.EventHandler SelectedColorChanged;
        public event System.EventHandler MoreColorsButtonClick;

        private readonly UIColorPicker colorPicker = new UIColorPicker();

        /// <summary>The drop-down colour picker of the button (its events can be handled as ColorPicker.Event).</summary>
        [System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
        public UIColorPicker ColorPicker { get { return colorPicker; } }

        /// <summary>The Office colour scheme of the button and its picker (kept).</summary>
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }

        /// <summary>The base colour of the Custom scheme (kept).</summary>
        public System.Drawing.Color OfficeCustomColor { get; set; }


        /// <summary>Whether the button shows the chosen colour's name, kept as set.</summary>
        public bool UseColorName { get; set; }

        /// <summary>The colour chosen; setting it tells SelectedColorChanged.</summary>
        public System.Drawing.Color SelectedColor
        {
            get { return colorPicker.SelectedColor; }
            set
            {
                if (colorPicker.SelectedColor == value) return;
                colorPicker.SelectedColor = value;
                if (SelectedColorChanged != null) SelectedColorChanged(this, System.EventArgs.Empty);
            }
        }
    }
}
