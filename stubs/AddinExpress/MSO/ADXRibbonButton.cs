// Stands in for AddinExpress.MSO.ADXRibbonButton (Add-in Express for Office, outside code that can't be had): a ribbon button; the host calls PerformClick when the user presses it.
namespace AddinExpress.MSO
{
    public class ADXRibbonButton : System.ComponentModel.Component
    {
        public ADXRibbonButton() { }

        public ADXRibbonButton(System.ComponentModel.IContainer container)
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
        public ADXRibbonXControlSize Size { get; set; }

        public event ADXRibbonOnAction_EventHandler OnClick;

        /// <summary>Raises OnClick, as the host does when the button is pressed.</summary>
        public void PerformClick()
        {
            OnClick?.Invoke(this, new RibbonControl(Id), false);
        }

        private sealed class RibbonControl : IRibbonControl
        {
            public RibbonControl(string id) { Id = id; }
            public string Id { get; }
            public object Context { get { return null; } }
        }
    }
}
