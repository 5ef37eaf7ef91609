// Stands in for DevExpress.XtraBars.Ribbon.RibbonForm (outside code that can't be had): a form that shows a ribbon at its top.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonForm : DevExpress.XtraEditors.XtraForm
    {
        public RibbonControl Ribbon { get; set; }

        /// <summary>The form's ribbon status bar, as set.</summary>
        public RibbonStatusBar StatusBar { get; set; }
    }
}
