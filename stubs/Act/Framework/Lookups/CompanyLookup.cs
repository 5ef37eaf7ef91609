// Stands in for Act.Framework.Lookups.CompanyLookup (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Lookups
{
    public class CompanyLookup
    {
    }
}
