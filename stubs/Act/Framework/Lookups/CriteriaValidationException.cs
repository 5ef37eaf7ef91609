// Stands in for Act.Framework.Lookups.CriteriaValidationException (outside code that can't be had): criteria
// a lookup can't run (LookupManager.LookupContactsReplace without criteria).
namespace Act.Framework.Lookups
{
    public class CriteriaValidationException : System.Exception
    {
        public CriteriaValidationException(string message) : base(message) { }
    }
}
