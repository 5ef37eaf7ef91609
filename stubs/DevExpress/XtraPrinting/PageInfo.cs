// Stands in for DevExpress.XtraPrinting.PageInfo (outside code that can't be had): what a page-info control prints.
namespace DevExpress.XtraPrinting
{
    public enum PageInfo
    {
        None,
        Number,
        NumberOfTotal,
        RomanLowNumber,
        RomanHiNumber,
        DateTime,
        UserName,
        Total
    }
}
