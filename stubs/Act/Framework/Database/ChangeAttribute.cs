// Stands in for Act.Framework.Database.ChangeAttribute: the trigger a field runs when its value changes (its kind and the
// program, template or alert text), as set on a field being defined.
namespace Act.Framework.Database
{
    public class ChangeAttribute : TriggerAttribute
    {
        public ChangeAttribute(TriggerType triggerType, string target) : base(triggerType, target) { }
    }
}
