// Stands in for DevExpress.XtraEditors.SimpleButton (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class SimpleButton : System.Windows.Forms.Button
    {
        private readonly DevExpress.Utils.AppearanceObject appearance = new DevExpress.Utils.AppearanceObject();

        /// <summary>The colours and font the button is drawn with, as set.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get { return appearance; } }
    }
}
