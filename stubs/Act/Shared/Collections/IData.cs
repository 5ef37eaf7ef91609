// Stands in for Act.Shared.Collections.IData: a record of a list, known by its ID.
namespace Act.Shared.Collections
{
    public interface IData
    {
        System.Guid ID { get; }
    }
}
