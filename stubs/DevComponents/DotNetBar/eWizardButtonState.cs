// Stands in for DevComponents.DotNetBar.eWizardButtonState (outside code that can't be had): whether a
// wizard page shows a footer button enabled (True), disabled (False) or as the wizard decides (Default).
namespace DevComponents.DotNetBar
{
    public enum eWizardButtonState { Default, True, False, Auto }
}
