// Stands in for DevComponents.DotNetBar.WizardPage (outside code that can't be had): the type that the project's declarations name.
namespace DevComponents.DotNetBar
{
    public class WizardPage : System.Windows.Forms.Panel
    {
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> NextButtonClick;
        public event System.EventHandler AfterPageDisplayed;

    }
}
