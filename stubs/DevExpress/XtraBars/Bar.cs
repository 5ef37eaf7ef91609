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
        public BarCanDockStyle CanDockStyle { get; set; }
        public System.Drawing.Point FloatLocation { get; set; }
        public BarOptions OptionsBar { get; } = new BarOptions();

        /// <summary>The bar's items, in order.</summary>
        public System.Collections.Generic.List<LinkPersistInfo> LinksPersistInfo { get; } = new System.Collections.Generic.List<LinkPersistInfo>();
    }
}
