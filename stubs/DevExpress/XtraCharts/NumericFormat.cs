// Stands in for DevExpress.XtraCharts.NumericFormat (outside code that can't be had): how numbers are written in labels and legends.
namespace DevExpress.XtraCharts
{
    public enum NumericFormat { General, Scientific, FixedPoint, Currency, Percent, Number }
}
