// Stands in for Janus.Windows.GridEX.AggregateFunction (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public enum AggregateFunction
    {
        Average,
        Count,
        Max,
        Maximum,
        Min,
        Minimum,
        None,
        Sum,
        Total,
        ValueCount,
        WeightedAverage,
        /// <summary>The standard deviation of the values.</summary>
        StdDeviation
    }
}
