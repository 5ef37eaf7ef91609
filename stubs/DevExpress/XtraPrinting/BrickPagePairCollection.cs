// Stands in for DevExpress.XtraPrinting.BrickPagePairCollection (outside code that can't be had): a list of bricks and their pages
namespace DevExpress.XtraPrinting
{
    public class BrickPagePairCollection : System.Collections.Generic.List<BrickPagePair>
    {
    }
}
