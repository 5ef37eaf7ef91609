// Stands in for Janus.Web.GridEX.EditControls.IntegerUpDown (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Web.GridEX.EditControls
{
    public class IntegerUpDown : System.Windows.Forms.NumericUpDown
    {
    }
}
