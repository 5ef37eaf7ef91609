// Stands in for Act.Framework.CustomEntities.CustomEntity (outside code that can't be had): a record of a
// custom table, the base of the custom sub-entities (as in ACT!, where a sub-entity is a custom entity).
namespace Act.Framework.CustomEntities
{
    public class CustomEntity : Act.Framework.MutableEntities.MutableEntity
    {
        internal CustomEntity(Act.Framework.Record record) : base(record) { }
    }
}
