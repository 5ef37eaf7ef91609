// Stands in for DevExpress.XtraEditors.DropDownButton (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class DropDownButton : System.Windows.Forms.Button
    {
        private SimpleButtonImageOptions imageOptions;
        private readonly DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel();

        /// <summary>The button's image, image list and index, and where the image sits.</summary>
        public SimpleButtonImageOptions ImageOptions { get { return imageOptions ?? (imageOptions = new SimpleButtonImageOptions(this)); } }

        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }

        /// <summary>The colours, font and text layout the button is drawn with, as set.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();

        /// <summary>Whether a click on the button itself opens its drop-down, as set.</summary>
        public bool ActAsDropDown { get; set; }

        /// <summary>Whether the drop-down arrow is shown, as set.</summary>
        public DropDownArrowStyle DropDownArrowStyle { get; set; }

        /// <summary>Whether the focus rectangle is drawn (False hides it).</summary>
        public DevExpress.Utils.DefaultBoolean ShowFocusRectangle
        {
            get { return ShowFocusCues ? DevExpress.Utils.DefaultBoolean.Default : DevExpress.Utils.DefaultBoolean.False; }
            set { hideFocus = value == DevExpress.Utils.DefaultBoolean.False; Invalidate(); }
        }

        private bool hideFocus;

        protected override bool ShowFocusCues { get { return !hideFocus && base.ShowFocusCues; } }

        private DevExpress.XtraEditors.Controls.PaintStyles paintStyle;

        /// <summary>How the button is drawn: Light shows it flat (no border until the mouse is over it).</summary>
        public DevExpress.XtraEditors.Controls.PaintStyles PaintStyle
        {
            get { return paintStyle; }
            set
            {
                paintStyle = value;
                FlatStyle = value == DevExpress.XtraEditors.Controls.PaintStyles.Light ? System.Windows.Forms.FlatStyle.Flat : System.Windows.Forms.FlatStyle.Standard;
                FlatAppearance.BorderSize = value == DevExpress.XtraEditors.Controls.PaintStyles.Light ? 0 : 1;
            }
        }

        /// <summary>Whether the arrow part of the button shows, as set.</summary>
        public bool ShowArrowButton { get; set; } = true;

        /// <summary>Where the image sits (the image options' Location).</summary>
        public ImageLocation ImageLocation
        {
            get { return ImageOptions.Location; }
            set { ImageOptions.Location = value; }
        }
    }
}
