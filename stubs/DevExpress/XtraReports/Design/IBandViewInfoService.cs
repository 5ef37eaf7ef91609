// Stands in for DevExpress.XtraReports.Design.IBandViewInfoService (outside code that can't be had): the designer service that finds the band or control at a screen point
namespace DevExpress.XtraReports.Design
{
    public interface IBandViewInfoService
    {
        DevExpress.XtraReports.UI.XRControl GetControlByScreenPoint(System.Drawing.Point screenPoint);
    }
}
