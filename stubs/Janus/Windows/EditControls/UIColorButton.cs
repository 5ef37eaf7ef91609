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
