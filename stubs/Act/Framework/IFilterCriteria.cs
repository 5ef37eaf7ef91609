// Stands in for Act.Framework.IFilterCriteria (outside code that can't be had): the interface that the project's declarations name.
namespace Act.Framework
{
    public interface IFilterCriteria
    {
        /// <summary>The criteria as a clause of a query.</summary>
        string GetClause();
    }
}
