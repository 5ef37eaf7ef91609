// Stands in for DevExpress.Data.Filtering.BinaryOperatorType (outside code that can't be had): a comparison.
namespace DevExpress.Data.Filtering
{
    public enum BinaryOperatorType { Equal, NotEqual, Greater, Less, LessOrEqual, GreaterOrEqual, Like }
}
