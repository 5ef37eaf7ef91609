// Stands in for DevExpress.XtraEditors.SimpleButton (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class SimpleButton : System.Windows.Forms.Button
    {
        private readonly DevExpress.Utils.AppearanceObject appearance = new DevExpress.Utils.AppearanceObject();

        /// <summary>The colours and font the button is drawn with, as set.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get { return appearance; } }

        private readonly DevExpress.Utils.AppearanceObject appearanceDisabled = new DevExpress.Utils.AppearanceObject();

        /// <summary>The colours and font the button is drawn with while disabled, as set.</summary>
        public DevExpress.Utils.AppearanceObject AppearanceDisabled { get { return appearanceDisabled; } }

        private SimpleButtonImageOptions imageOptions;

        /// <summary>The button's image, image list and index, and where the image sits.</summary>
        public SimpleButtonImageOptions ImageOptions { get { return imageOptions ?? (imageOptions = new SimpleButtonImageOptions(this)); } }

        private readonly DevExpress.Utils.AppearanceObject appearanceHovered = new DevExpress.Utils.AppearanceObject();

        /// <summary>The colours and font the button is drawn with under the mouse, as set.</summary>
        public DevExpress.Utils.AppearanceObject AppearanceHovered { get { return appearanceHovered; } }

        private readonly DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel();

        /// <summary>The button's own paint style, as set.</summary>
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }

        /// <summary>The paint style, as set.</summary>
        public DevExpress.XtraEditors.Controls.PaintStyles PaintStyle { get; set; }

        /// <summary>The border style, as set.</summary>
        public DevExpress.XtraEditors.Controls.BorderStyles ButtonStyle { get; set; }

        /// <summary>Whether the focus rectangle is drawn (False: never).</summary>
        public DevExpress.Utils.DefaultBoolean ShowFocusRectangle { get; set; } = DevExpress.Utils.DefaultBoolean.Default;

        protected override bool ShowFocusCues { get { return ShowFocusRectangle != DevExpress.Utils.DefaultBoolean.False && base.ShowFocusCues; } }

        /// <summary>The tip shown for the button, as set.</summary>
        public string ToolTip { get; set; }

        /// <summary>Whether the button shows a drop-down arrow, as set.</summary>
        public DropDownArrowStyle DropDownArrowStyle { get; set; }
    }
}
