// Stands in for DevExpress.XtraEditors.Mask.MaskType (outside code that can't be had): the kind of an input mask.
namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType
    {
        None,
        DateTime,
        DateTimeAdvancingCaret,
        Numeric,
        RegEx,
        Regular,
        Simple,
        Custom,
        TimeSpan
    }
}
