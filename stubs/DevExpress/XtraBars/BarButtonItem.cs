// Stands in for DevExpress.XtraBars.BarButtonItem (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class BarButtonItem : BarItem
    {
        public BarButtonStyle ButtonStyle { get; set; }

        /// <summary>True: a click opens the drop-down instead of raising ItemClick.</summary>
        public bool ActAsDropDown { get; set; }
    }
}
