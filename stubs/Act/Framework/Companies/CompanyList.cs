// Stands in for Act.Framework.Companies.CompanyList (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Companies
{
    public class CompanyList
    {
    }
}
