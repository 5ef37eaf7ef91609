// Stands in for Janus.Windows.TimeLine.ConditionOperator (outside code that can't be had): how a format condition compares a field with its value.
namespace Janus.Windows.TimeLine
{
    public enum ConditionOperator
    {
        Equal,
        NotIsNull
    }
}
