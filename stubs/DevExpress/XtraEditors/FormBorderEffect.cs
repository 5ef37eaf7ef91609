// Stands in for DevExpress.XtraEditors.FormBorderEffect (outside code that can't be had): the effect drawn round a form's border.
namespace DevExpress.XtraEditors
{
    public enum FormBorderEffect
    {
        Default,
        None,
        Shadow,
        Glow
    }
}
