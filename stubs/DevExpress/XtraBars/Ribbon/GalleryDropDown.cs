// Stands in for DevExpress.XtraBars.Ribbon.GalleryDropDown (outside code that can't be had): the gallery drop-down component the forms declare,
// a pop-up of the ribbon (its name and ribbon, as set).
namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryDropDown : DevExpress.XtraBars.PopupMenuBase
    {
        public GalleryDropDown() { }

        /// <summary>A drop-down the form's components container holds.</summary>
        public GalleryDropDown(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }
    }
}
