// Stands in for DevExpress.XtraTreeList.Blending.XtraTreeListBlending (outside code that can't be had): a component of a form's tree list (the stand-in blends nothing).
namespace DevExpress.XtraTreeList.Blending
{
    public class XtraTreeListBlending : System.ComponentModel.Component
    {
    }
}
