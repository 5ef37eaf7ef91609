// Stands in for Janus.Windows.EditControls.UIProgressBar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIProgressBar : System.Windows.Forms.ProgressBar
    {
    }
}
