namespace Gallanex.UI.Common
{
    /// <summary>
    /// The document import window. No folder holds it: the designer toolbar (DesignerToolbarForm) imports its
    /// static members with `using static` but uses none of them and never opens the window, so only the name is
    /// declared here.
    /// </summary>
    public partial class DocumentImportForm
    {
    }
}
