// Stands in for Act.Framework.Lookups.LogicalOperator (outside code that can't be had): how a lookup criterion joins
// the next one (And, Or); End and Null close the list.
namespace Act.Framework.Lookups
{
    public enum LogicalOperator
    {
        And, Or, End, Null, None,
        /// <summary>Open and close a bracketed group of criteria.</summary>
        StartGroup, EndGroup,
        /// <summary>ACT!'s name of And in the criteria the geocoding look-ups build.</summary>
        pfLogicalAnd = And,
        /// <summary>The names Visual Basic callers write for And, Or and the closing End (their keywords aside).</summary>
        And_ = And, Or_ = Or, Blank = End,
        /// <summary>The names of the date-range look-ups: join the next criterion (And), none follows (End).</summary>
        opNext = And, opNone = End
    }
}
