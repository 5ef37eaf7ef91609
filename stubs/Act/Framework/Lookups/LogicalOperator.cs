// Stands in for Act.Framework.Lookups.LogicalOperator (outside code that can't be had): how a lookup criterion joins
// the next one (And, Or); End and Null close the list.
namespace Act.Framework.Lookups
{
    public enum LogicalOperator
    {
        And, Or, End, Null, None,
        /// <summary>ACT!'s name of And in the criteria the geocoding look-ups build.</summary>
        pfLogicalAnd = And
    }
}
