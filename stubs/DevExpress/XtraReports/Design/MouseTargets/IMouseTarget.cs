// Stands in for DevExpress.XtraReports.Design.MouseTargets.IMouseTarget (outside code that can't be had): what the designer's mouse acts on.
namespace DevExpress.XtraReports.Design.MouseTargets
{
    public interface IMouseTarget
    {
    }
}
