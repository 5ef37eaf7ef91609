// Stands in for Act.Framework.Histories.HistoryField (outside code that can't be had): the fields of a history a
// descriptor is made from (the document merge filters a contact's histories by Category; the notification run by
// Regarding, newest first by CreateTime).
namespace Act.Framework.Histories
{
    public enum HistoryField { Category, Regarding, CreateTime }
}
