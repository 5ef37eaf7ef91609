// Stands in for Act.Framework.MutableEntities.FieldEventsAttribute: the programs a field starts when it is entered,
// left or changed.
namespace Act.Framework.MutableEntities
{
    public class FieldEventsAttribute : System.Attribute
    {
        public FieldEventsAttribute(string fieldEnter, string fieldLeave, string fieldChange)
        {
            FieldEnter = fieldEnter; FieldLeave = fieldLeave; FieldChange = fieldChange;
        }

        public string FieldEnter { get; private set; }
        public string FieldLeave { get; private set; }
        public string FieldChange { get; private set; }
    }
}
