// Stands in for DevExpress.Data.Filtering.OperandProperty (outside code that can't be had): a field named in a criteria.
namespace DevExpress.Data.Filtering
{
    public class OperandProperty : CriteriaOperator
    {
        public OperandProperty(string propertyName) { PropertyName = propertyName; }

        public string PropertyName { get; set; }

        public override string ToString() { return "[" + (PropertyName ?? string.Empty).Replace("]", "]]") + "]"; }
    }
}
