// Stands in for DevExpress.XtraEditors.XtraForm (outside code that can't be had): a form.
namespace DevExpress.XtraEditors
{
    public class XtraForm : System.Windows.Forms.Form
    {
        private FormIconOptions iconOptions;

        /// <summary>The form's colours and font, as set.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();
        public FormBorderEffect FormBorderEffect { get; set; }
        public FormIconOptions IconOptions { get { return iconOptions ?? (iconOptions = new FormIconOptions(this)); } }
    }
}
