// Stands in for AddinExpress.MSO.ADXRibbonGroup (Add-in Express for Office, outside code that can't be had): a group of ribbon controls on a tab.
namespace AddinExpress.MSO
{
    public class ADXRibbonGroup : System.ComponentModel.Component
    {
        public ADXRibbonGroup() { }

        public ADXRibbonGroup(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
        public string Caption { get; set; }
        public string Id { get; set; }
        public int Image { get; set; }
        public System.Windows.Forms.ImageList ImageList { get; set; }
        public System.Drawing.Color ImageTransparentColor { get; set; }
        public ADXRibbons Ribbons { get; set; }

        /// <summary>The controls it holds, in the order added.</summary>
        public ADXControlList Controls { get; } = new ADXControlList();
    }
}
