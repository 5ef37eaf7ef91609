// Stands in for DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem (outside code that can't be had): the print preview's zoom slider.
namespace DevExpress.XtraPrinting.Preview
{
    public class ZoomTrackBarEditItem : DevExpress.XtraBars.BarEditItem
    {
    }
}
