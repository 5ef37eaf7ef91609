// Stands in for DevExpress.Data.Filtering.GroupOperatorType (outside code that can't be had): how a group joins its operands.
namespace DevExpress.Data.Filtering
{
    public enum GroupOperatorType { And, Or }
}
