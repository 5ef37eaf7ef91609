// Stands in for DevExpress.XtraBars.BarManager (outside code that can't be had): the bars and pop-up menus of a
// form (the form they belong to, as set).
namespace DevExpress.XtraBars
{
    public class BarManager : System.ComponentModel.Component
    {
        /// <summary>The form whose bars and menus the manager holds.</summary>
        public System.Windows.Forms.Control Form { get; set; }
    }
}
