// Stands in for DevExpress.XtraGrid.Blending.XtraGridBlending (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraGrid.Blending
{
    public class XtraGridBlending
    {
    }
}
