// Stands in for Janus.Web.GridEX.EditControls.NumericEditBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Web.GridEX.EditControls
{
    public class NumericEditBox : System.Windows.Forms.TextBox
    {
    }
}
