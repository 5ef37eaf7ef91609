// Stands in for DevExpress.XtraReports.Design.BandMouseEventArgs (outside code that can't be had): a mouse action on a band of the designer.
namespace DevExpress.XtraReports.Design
{
    public class BandMouseEventArgs : System.EventArgs
    {
    }
}
