// Stands in for DevExpress.XtraPrinting.ColumnLayout (outside code that can't be had): the order rows fill a band's columns.
namespace DevExpress.XtraPrinting
{
    public enum ColumnLayout
    {
        DownThenAcross,
        AcrossThenDown
    }
}
