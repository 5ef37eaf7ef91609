// Stands in for DevExpress.XtraCharts.Wizard.InitializePageEventArgs (outside code that can't be had): the page the chart wizard is about to show and the chart it edits.
namespace DevExpress.XtraCharts.Wizard
{
    public class InitializePageEventArgs : System.EventArgs
    {
        public System.Windows.Forms.Control Control { get; set; }
        public DevExpress.XtraCharts.ChartControl Chart { get; set; }
    }
}
