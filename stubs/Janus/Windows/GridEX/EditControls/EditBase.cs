// Stands in for Janus.Windows.GridEX.EditControls.EditBase: the base of the edit boxes, a text box with images.
using System.Windows.Forms;

namespace Janus.Windows.GridEX.EditControls
{
    public class EditBase : TextBox
    {
        public ImageList ImageList { get; set; }
    }
}
