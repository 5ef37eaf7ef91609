// Stands in for DevExpress.XtraEditors.LabelControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class LabelControl : System.Windows.Forms.Label
    {
        private readonly DevExpress.Utils.AppearanceObject appearance = new DevExpress.Utils.AppearanceObject();

        /// <summary>The colours, font and text layout the label is drawn with, as set.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get { return appearance; } }

        private LabelAutoSizeMode autoSizeMode = LabelAutoSizeMode.Horizontal;

        /// <summary>How the label sizes to its text: Horizontal grows in width, Vertical wraps to its width, None keeps its size.</summary>
        public new LabelAutoSizeMode AutoSizeMode
        {
            get { return autoSizeMode; }
            set
            {
                autoSizeMode = value;
                MaximumSize = value == LabelAutoSizeMode.Vertical ? new System.Drawing.Size(Width, 0) : System.Drawing.Size.Empty;
                AutoSize = value != LabelAutoSizeMode.None;
            }
        }
    }
}
