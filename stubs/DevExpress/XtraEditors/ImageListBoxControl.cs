// Stand-in for DevExpress.XtraEditors.ImageListBoxControl: a plain WinForms list box.
namespace DevExpress.XtraEditors
{
    public class ImageListBoxControl : System.Windows.Forms.ListBox
    {
    }
}
