// Stands in for AddinExpress.MSO.ADXCommandBarButton (Add-in Express for Office, outside code that can't be had): a command bar button; the host calls PerformClick when the user clicks it.
namespace AddinExpress.MSO
{
    public class ADXCommandBarButton : System.ComponentModel.Component
    {
        public ADXCommandBarButton() { }

        public ADXCommandBarButton(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
        public bool BeginGroup { get; set; }
        public string Caption { get; set; }
        public string ControlTag { get; set; }
        public string DescriptionText { get; set; }
        public int Image { get; set; }
        public System.Windows.Forms.ImageList ImageList { get; set; }
        public System.Drawing.Color ImageTransparentColor { get; set; }
        public ADXOlExplorerItemTypes OlExplorerItemTypes { get; set; }
        public ADXOlInspectorItemTypes OlInspectorItemTypes { get; set; }
        public ADXMsoButtonStyle Style { get; set; }
        public string TooltipText { get; set; }
        public int UpdateCounter { get; set; }

        public event ADXClick_EventHandler Click;

        /// <summary>Raises Click, as the host does when the button is clicked.</summary>
        public void PerformClick()
        {
            Click?.Invoke(this);
        }
    }
}
