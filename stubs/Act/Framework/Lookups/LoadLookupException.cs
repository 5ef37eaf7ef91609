// Stands in for Act.Framework.Lookups.LoadLookupException (outside code that can't be had): a saved query
// file (.QRY) that LookupManager.LoadLookupCriteria can't read; InnerException says why.
namespace Act.Framework.Lookups
{
    public class LoadLookupException : System.Exception
    {
        public LoadLookupException(string message, System.Exception inner) : base(message, inner) { }
    }
}
