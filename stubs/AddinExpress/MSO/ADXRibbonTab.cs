// Stands in for AddinExpress.MSO.ADXRibbonTab (Add-in Express for Office, outside code that can't be had): a ribbon tab and the groups it holds.
namespace AddinExpress.MSO
{
    public class ADXRibbonTab : System.ComponentModel.Component
    {
        public ADXRibbonTab() { }

        public ADXRibbonTab(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
        public string Caption { get; set; }
        public string Id { get; set; }
        public ADXRibbons Ribbons { get; set; }
        public bool Shared { get; set; }

        /// <summary>The controls it holds, in the order added.</summary>
        public ADXControlList Controls { get; } = new ADXControlList();
    }
}
