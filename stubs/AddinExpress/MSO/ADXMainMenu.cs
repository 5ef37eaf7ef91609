// Stands in for AddinExpress.MSO.ADXMainMenu (Add-in Express for Office, outside code that can't be had): the controls an add-in adds to the host's main menu.
namespace AddinExpress.MSO
{
    public class ADXMainMenu : System.ComponentModel.Component
    {
        public ADXMainMenu() { }

        public ADXMainMenu(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
        public string CommandBarName { get; set; }
        public string CommandBarTag { get; set; }
        public ADXOfficeHostApp SupportedApps { get; set; }
        public int UpdateCounter { get; set; }
        public ADXOfficeHostApp SupportedApp { get; set; }

        /// <summary>The controls it holds, in the order added.</summary>
        public ADXControlList Controls { get; } = new ADXControlList();
    }
}
