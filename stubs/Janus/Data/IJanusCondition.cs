// Stands in for Janus.Data.IJanusCondition (outside code that can't be had): a filter condition, or a group
// of conditions, of a Janus filter.
namespace Janus.Data
{
    public interface IJanusCondition
    {
        /// <summary>The column the condition tests (Key, DataMember, DataTypeCode).</summary>
        Janus.Windows.GridEX.GridEXColumn Field { get; }
        object Value1 { get; }
        /// <summary>The second value of a range (Between, NotBetween).</summary>
        object Value2 { get; }
        ConditionOperator ConditionOperator { get; }
        /// <summary>The conditions joined to this one, each an IJanusCondition.</summary>
        System.Collections.ICollection Conditions { get; }
        /// <summary>How this condition joins the one before it.</summary>
        LogicalOperator LogicalOperator { get; set; }
    }
}
