// Stands in for Act.Framework.CustomEntities.CustomSubEntityInitializationState: what a sub-entity
// manager hands to the constructor of the class it makes (here: the record to stand on).
namespace Act.Framework.CustomEntities
{
    public class CustomSubEntityInitializationState
    {
        internal readonly Record Record;

        internal CustomSubEntityInitializationState(Record record) { Record = record; }
    }
}
