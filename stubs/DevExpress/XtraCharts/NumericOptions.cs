// Stands in for DevExpress.XtraCharts.NumericOptions (outside code that can't be had): the number format of values in labels.
namespace DevExpress.XtraCharts
{
    public class NumericOptions
    {
        public NumericFormat Format { get; set; } = NumericFormat.General;
        public int Precision { get; set; } = 2;
    }
}
