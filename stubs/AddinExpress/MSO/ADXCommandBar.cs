// Stands in for AddinExpress.MSO.ADXCommandBar (Add-in Express for Office, outside code that can't be had): a command bar (toolbar) of the host and its controls.
namespace AddinExpress.MSO
{
    public class ADXCommandBar : System.ComponentModel.Component
    {
        public ADXCommandBar() { }

        public ADXCommandBar(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
        public string CommandBarName { get; set; }
        public string CommandBarTag { get; set; }
        public ADXOfficeHostApp SupportedApps { get; set; }
        public int UpdateCounter { get; set; }
        public string Description { get; set; }
        public ADXMsoBarPosition Position { get; set; }
        public bool UseForRibbon { get; set; }

        /// <summary>The controls it holds, in the order added.</summary>
        public ADXControlList Controls { get; } = new ADXControlList();
    }
}
