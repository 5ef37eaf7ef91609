// Stands in for AddinExpress.MSO.ADXCommandBarPopup (Add-in Express for Office, outside code that can't be had): a pop-up menu on a command bar and its controls.
namespace AddinExpress.MSO
{
    public class ADXCommandBarPopup : System.ComponentModel.Component
    {
        public ADXCommandBarPopup() { }

        public ADXCommandBarPopup(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
        public string AfterID { get; set; }
        public string Caption { get; set; }
        public string ControlTag { get; set; }
        public int Height { get; set; }
        public string Id { get; set; }
        public ADXOlExplorerItemTypes OlExplorerItemTypes { get; set; }
        public ADXOlInspectorItemTypes OlInspectorItemTypes { get; set; }
        public int UpdateCounter { get; set; }

        /// <summary>The controls it holds, in the order added.</summary>
        public ADXControlList Controls { get; } = new ADXControlList();
    }
}
