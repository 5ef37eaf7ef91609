// Stands in for AddinExpress.MSO.ADXRibbonOfficeMenu (Add-in Express for Office, outside code that can't be had): the controls an add-in adds to the Office button's menu.
namespace AddinExpress.MSO
{
    public class ADXRibbonOfficeMenu : System.ComponentModel.Component
    {
        public ADXRibbonOfficeMenu() { }

        public ADXRibbonOfficeMenu(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
        public ADXRibbons Ribbons { get; set; }

        /// <summary>The controls it holds, in the order added.</summary>
        public ADXControlList Controls { get; } = new ADXControlList();
    }
}
