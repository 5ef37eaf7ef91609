// Stands in for DevExpress.Utils.Menu.DXMenuItem (outside code that can't be had): an item of an editor's
// context menu; Click runs the handler given.
namespace DevExpress.Utils.Menu
{
    public class DXMenuItem
    {
        public DXMenuItem() { }

        public DXMenuItem(string caption) { Caption = caption; }

        public DXMenuItem(string caption, System.EventHandler click) : this(caption)
        {
            if (click != null) Click += click;
        }

        public string Caption { get; set; }

        /// <summary>A separator is drawn above the item.</summary>
        public bool BeginGroup { get; set; }

        public bool Enabled { get; set; } = true;

        public bool Visible { get; set; } = true;

        public event System.EventHandler Click;

        /// <summary>Runs the item's Click handlers (the menu does so when the item is chosen).</summary>
        public void PerformClick()
        {
            if (Enabled && Click != null) Click(this, System.EventArgs.Empty);
        }
    }
}
