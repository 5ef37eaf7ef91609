// Stand-in for Act.Framework.Opportunities.StandardOpportunityField: the built-in fields of an opportunity,
// by the names of their columns.
namespace Act.Framework.Opportunities
{
    public enum StandardOpportunityField { Name, Stage, Amount, Probability }
}
