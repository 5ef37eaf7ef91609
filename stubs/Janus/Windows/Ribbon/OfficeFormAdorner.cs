// Stands in for Janus.Windows.Ribbon.OfficeFormAdorner (outside code that can't be had): the type that the project's declarations name.
// Gives a form the Office frame; it keeps the form it adorns.
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.OfficeFormAdornerDesigner, Janus.Windows.Ribbon.Design")]
    public class OfficeFormAdorner : Component
    {
        public Form Form { get; set; }
    }
}
