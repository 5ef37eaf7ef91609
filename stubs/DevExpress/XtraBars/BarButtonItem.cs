// Stands in for DevExpress.XtraBars.BarButtonItem (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class BarButtonItem : BarItem
    {
        public BarButtonItem() { }

        /// <summary>An item of the manager with that caption.</summary>
        public BarButtonItem(BarManager manager, string caption) { Manager = manager; Caption = caption; }

        public BarManager Manager { get; set; }

        public BarButtonStyle ButtonStyle { get; set; }

        /// <summary>True: a click opens the drop-down instead of raising ItemClick.</summary>
        public bool ActAsDropDown { get; set; }

        /// <summary>Items of one group index (not 0) are pressed one at a time.</summary>
        public int GroupIndex { get; set; }

        /// <summary>The pop-up menu or gallery a DropDown-style button opens, as set.</summary>
        public PopupMenuBase DropDownControl { get; set; }

        /// <summary>True while the item shows pressed.</summary>
        public bool Down { get; set; }
    }
}
