// Stands in for DevExpress.XtraReports.UI.GetValueEventArgs (outside code that can't be had): the row a calculated field's value is asked for, and the value.
namespace DevExpress.XtraReports.UI
{
    public class GetValueEventArgs : System.EventArgs
    {
        public object Row { get; set; }
        public object Value { get; set; }
    }
}
