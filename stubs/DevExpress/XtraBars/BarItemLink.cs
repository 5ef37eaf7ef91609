// Stands in for DevExpress.XtraBars.BarItemLink (outside code that can't be had): one showing of a bar item in a group or menu.
namespace DevExpress.XtraBars
{
    public class BarItemLink
    {
        public BarItemLink(BarItem item) { Item = item; }

        public BarItem Item { get; }
        public bool BeginGroup { get; set; }
    }
}
