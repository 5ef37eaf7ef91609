// Stands in for DevExpress.Data.Filtering.UnaryOperatorType (outside code that can't be had): an operation on one operand.
namespace DevExpress.Data.Filtering
{
    public enum UnaryOperatorType { BitwiseNot, Plus, Minus, Not, IsNull }
}
