// Stands in for Act.Framework.Database.FocusAttribute: the trigger a field runs when it gets the focus (its kind and the
// program, template or alert text), as set on a field being defined.
namespace Act.Framework.Database
{
    public class FocusAttribute : TriggerAttribute
    {
        public FocusAttribute(TriggerType triggerType, string target) : base(triggerType, target) { }
    }
}
