// Stands in for DevComponents.DotNetBar.Wizard (outside code that can't be had): the type that the project's declarations name.
namespace DevComponents.DotNetBar
{
    public class Wizard : System.Windows.Forms.UserControl
    {
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> FinishButtonClick;
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> CancelButtonClick;

    }
}
