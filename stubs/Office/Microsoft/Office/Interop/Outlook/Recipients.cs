// Stands in for Microsoft.Office.Interop.Outlook.Recipients (outside code that can't be had): the recipients of an item.
namespace Microsoft.Office.Interop.Outlook
{
    public class Recipients : System.Collections.Generic.List<Recipient>
    {
        public Recipient Add(string name)
        {
            var r = new Recipient(name);
            base.Add(r);
            return r;
        }

        /// <summary>Resolves every recipient; true when all resolved.</summary>
        public bool ResolveAll()
        {
            bool all = true;
            foreach (Recipient r in this) all &= r.Resolve();
            return all;
        }
    }
}
