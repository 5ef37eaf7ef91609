// Stands in for DevExpress.XtraCharts.Wizard.WizardControlBase (outside code that can't be had): the base of a page the chart wizard shows.
namespace DevExpress.XtraCharts.Wizard
{
    public class WizardControlBase : System.Windows.Forms.UserControl
    {

    }
}
