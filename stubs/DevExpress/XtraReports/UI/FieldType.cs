// Stands in for DevExpress.XtraReports.UI.FieldType (outside code that can't be had): the type of a calculated field's values.
namespace DevExpress.XtraReports.UI
{
    public enum FieldType
    {
        None,
        String,
        DateTime,
        TimeSpan,
        Byte,
        Int16,
        Int32,
        Float,
        Double,
        Decimal,
        Boolean,
        Guid
    }
}
