// Stands in for DevExpress.XtraReports.UI.CalculatedField (outside code that can't be had): a report field computed
// from an expression over its data member, kept as set.
namespace DevExpress.XtraReports.UI
{
    public class CalculatedField : System.ComponentModel.Component
    {
        public string Name { get; set; }
        public string DisplayName { get; set; }
        public string Expression { get; set; } = "";
        public object DataSource { get; set; }
        public string DataMember { get; set; }
        public FieldType FieldType { get; set; }

        /// <summary>Raised to let the code supply the field's value for a row.</summary>
        public event System.EventHandler<GetValueEventArgs> GetValue;
    }
}
