// Stands in for Act.Framework.Histories.HistoryType (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Histories
{
    public class HistoryType
    {
    }
}
