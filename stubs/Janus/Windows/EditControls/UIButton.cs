// Stands in for Janus.Windows.EditControls.UIButton (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIButton : System.Windows.Forms.Button
    {

        public ButtonStyle ButtonStyle { get; set; }

        /// <summary>Where the image sits across the button, as set.</summary>
        public ImageHorizontalAlignment ImageHorizontalAlignment { get; set; }

        /// <summary>Where the image sits up and down the button, as set.</summary>
        public ImageVerticalAlignment ImageVerticalAlignment { get; set; }

        /// <summary>Where the text sits up and down the button, as set.</summary>
        public TextAlignment TextVerticalAlignment { get; set; }
        public TextAlignment TextHorizontalAlignment { get; set; }

        /// <summary>The size the button's image is drawn at, as set.</summary>
        public System.Drawing.Size ImageSize { get; set; }
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }

        /// <summary>The base colour of the Custom Office scheme.</summary>
        public System.Drawing.Color OfficeCustomColor { get; set; }
        public Janus.Windows.UI.Office2007ColorScheme Office2007ColorScheme { get; set; }
        public System.Drawing.Color Office2007CustomColor { get; set; }

        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }

        /// <summary>How the border is drawn, as set.</summary>
        public Janus.Windows.UI.Appearance Appearance { get; set; }

        /// <summary>The button's look in its states, as set.</summary>
        public UIButtonStateStyles StateStyles { get; } = new UIButtonStateStyles();

        /// <summary>The colour of the border of a flat button: the button's flat border.</summary>
        public System.Drawing.Color FlatBorderColor
        {
            get { return FlatAppearance.BorderColor; }
            set { FlatAppearance.BorderColor = value; }
        }

        /// <summary>Whether the button is drawn with the system's visual style (false: its own back colour).</summary>
        public bool UseThemes
        {
            get { return UseVisualStyleBackColor; }
            set { UseVisualStyleBackColor = value; }
        }
    }
}
