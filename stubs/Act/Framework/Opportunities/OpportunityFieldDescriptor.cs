// Stands in for Act.Framework.Opportunities.OpportunityFieldDescriptor (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Opportunities
{
    public class OpportunityFieldDescriptor
    {
    }
}
