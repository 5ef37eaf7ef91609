// Stands in for Act.Framework.Histories.HistoryField (outside code that can't be had): the fields of a history a
// descriptor is made from (the document merge filters a contact's histories by Category).
namespace Act.Framework.Histories
{
    public enum HistoryField { Category }
}
