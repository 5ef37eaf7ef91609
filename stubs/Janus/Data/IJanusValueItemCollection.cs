// Stands in for Janus.Data.IJanusValueItemCollection (outside code that can't be had): a list of values, each with
// its display text, that a filter editor or column offers.
namespace Janus.Data
{
    public interface IJanusValueItemCollection
    {
        /// <summary>Adds a value with its display text.</summary>
        void Add(object value, string text);
    }
}
