// Stands in for Janus.Windows.GridEX.GridEXFieldChooserControl: the list of a grid's hidden columns, as a
// list box.
namespace Janus.Windows.GridEX
{
    public class GridEXFieldChooserControl : System.Windows.Forms.ListBox
    {
    }
}
