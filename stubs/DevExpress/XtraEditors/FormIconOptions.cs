// Stands in for DevExpress.XtraEditors.FormIconOptions (outside code that can't be had): a form's icon settings; ShowIcon sets the form's own.
namespace DevExpress.XtraEditors
{
    public class FormIconOptions
    {
        private readonly System.Windows.Forms.Form owner;

        internal FormIconOptions(System.Windows.Forms.Form owner) { this.owner = owner; }

        public bool ShowIcon { get { return owner.ShowIcon; } set { owner.ShowIcon = value; } }
        public System.Drawing.Icon Icon { get { return owner.Icon; } set { owner.Icon = value; } }
    }
}
