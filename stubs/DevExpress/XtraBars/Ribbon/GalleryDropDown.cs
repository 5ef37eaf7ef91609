// Stands in for DevExpress.XtraBars.Ribbon.GalleryDropDown (outside code that can't be had): the gallery drop-down component the forms declare.
namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryDropDown : System.ComponentModel.Component
    {
    }
}
