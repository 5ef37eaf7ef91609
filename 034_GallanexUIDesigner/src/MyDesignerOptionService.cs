using System.ComponentModel.Design;
using System.Windows.Forms.Design;

namespace Gallanex.UI.Designer
{
    /// <summary>
    /// The designer's options (no folder holds it; DesignerShell adds it to the host surface manager as
    /// the DesignerOptionService): the Windows Forms designer reads its "WindowsFormsDesigner\General"
    /// page, where snap lines, smart tags and the grid of the design surface are set.
    /// </summary>
    public class MyDesignerOptionService : DesignerOptionService
    {
        protected override void PopulateOptionCollection(DesignerOptionCollection options)
        {
            if (options.Parent == null)
            {
                DesignerOptions designerOptions = new DesignerOptions();
                designerOptions.UseSnapLines = true;
                designerOptions.UseSmartTags = true;
                designerOptions.ShowGrid = false;
                designerOptions.SnapToGrid = false;
                DesignerOptionCollection windowsFormsDesigner = CreateOptionCollection(options, "WindowsFormsDesigner", null);
                CreateOptionCollection(windowsFormsDesigner, "General", designerOptions);
            }
        }
    }
}
