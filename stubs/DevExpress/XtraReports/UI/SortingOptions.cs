// Stands in for DevExpress.XtraReports.UI.SortingOptions (outside code that can't be had): the interactive sorting of a
// header cell: the field a click sorts by and the band it sorts.
namespace DevExpress.XtraReports.UI
{
    public class SortingOptions
    {
        public string FieldName { get; set; }
        public Band TargetBand { get; set; }
    }
}
