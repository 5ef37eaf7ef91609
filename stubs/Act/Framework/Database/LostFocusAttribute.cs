// Stands in for Act.Framework.Database.LostFocusAttribute: the trigger a field runs when it loses the focus (its kind and the
// program, template or alert text), as set on a field being defined.
namespace Act.Framework.Database
{
    public class LostFocusAttribute : TriggerAttribute
    {
        public LostFocusAttribute(TriggerType triggerType, string target) : base(triggerType, target) { }
    }
}
