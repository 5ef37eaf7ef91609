// Stands in for DevComponents.DotNetBar.eWizardStyle (outside code that can't be had): the look of the wizard's buttons.
namespace DevComponents.DotNetBar
{
    public enum eWizardStyle { Default, Office2007 }
}
