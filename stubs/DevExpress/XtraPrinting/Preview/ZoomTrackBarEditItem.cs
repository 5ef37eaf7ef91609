// Stands in for DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem (outside code that can't be had): the print preview's zoom slider.
namespace DevExpress.XtraPrinting.Preview
{
    public class ZoomTrackBarEditItem : DevExpress.XtraBars.BarEditItem
    {
        /// <summary>The controller whose preview the item zooms, as set.</summary>
        public object ContextSpecifier { get; set; }

        /// <summary>The lowest and highest zoom, in percent.</summary>
        public int[] Range { get; set; }
    }
}
