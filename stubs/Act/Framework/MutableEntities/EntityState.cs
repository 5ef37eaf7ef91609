// Stands in for Act.Framework.MutableEntities.EntityState (outside code that can't be had): whether a record is new,
// changed, deleted or as written (MutableEntity.State).
namespace Act.Framework.MutableEntities
{
    public enum EntityState { Unchanged, New, Modified, Deleted }
}
