// Stands in for Act.Framework.MutableEntities.MutableEntityMetaDataException (outside code that can't be had): a
// record's fields or table described wrongly.
namespace Act.Framework.MutableEntities
{
    public class MutableEntityMetaDataException : System.Exception
    {
        public MutableEntityMetaDataException(string message) : base(message) { }
    }
}
