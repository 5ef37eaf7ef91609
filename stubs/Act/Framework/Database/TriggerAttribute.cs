// Stands in for Act.Framework.Database.TriggerAttribute: a field's trigger (its kind and the program, template or
// alert text), the type its change trigger is read as.
namespace Act.Framework.Database
{
    public class TriggerAttribute : System.Attribute
    {
        public TriggerAttribute(TriggerType triggerType, string target) { TriggerType = triggerType; Target = target; }

        public TriggerType TriggerType { get; private set; }
        public string Target { get; private set; }
    }
}
