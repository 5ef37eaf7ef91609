// Stands in for Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException: a field definition (name, type,
// size) the database refuses.
namespace Act.Framework.MutableEntities
{
    public class MutableEntityMetaDataArgumentException : System.ArgumentException
    {
        public MutableEntityMetaDataArgumentException(string message) : base(message) { }
    }
}
