// Stands in for DevExpress.XtraBars.Bar (outside code that can't be had): a tool bar of a bar manager;
// keeps its name, caption and docking place as set.
namespace DevExpress.XtraBars
{
    public class Bar : System.ComponentModel.Component
    {
        public string BarName { get; set; }
        public string Text { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
    }
}
