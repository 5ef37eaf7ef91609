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

        /// <summary>Whether the drop-down arrow is shown, as set.</summary>
        public DropDownArrowStyle DropDownArrowStyle { get; set; }
    }
}
