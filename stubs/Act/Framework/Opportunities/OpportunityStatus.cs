// Stands in for Act.Framework.Opportunities.OpportunityStatus (outside code that can't be had): the enumeration that the project's declarations name.
namespace Act.Framework.Opportunities
{
    public enum OpportunityStatus
    {
        Open,
        Won,
        Lost,
        Inactive,
        ClosedWon,
        ClosedLost,
        Closed
    }
}
