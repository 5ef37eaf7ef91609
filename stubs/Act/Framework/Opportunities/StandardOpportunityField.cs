// Stand-in for Act.Framework.Opportunities.StandardOpportunityField: the built-in fields of an opportunity,
// by the names of their columns, at the numbers by which the project's code names them (CType(25, ...)).
namespace Act.Framework.Opportunities
{
    public enum StandardOpportunityField { ActualCloseDate = 0, Probability = 3, EstimatedCloseDate = 11, Status = 25 }
}
