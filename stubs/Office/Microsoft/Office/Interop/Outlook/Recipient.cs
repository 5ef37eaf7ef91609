// Stands in for Microsoft.Office.Interop.Outlook.Recipient (outside code that can't be had): a recipient of an item: the address given and how it takes part.
namespace Microsoft.Office.Interop.Outlook
{
    public class Recipient
    {
        public Recipient(string name) { Name = name; }

        public string Name { get; }
        public OlMeetingRecipientType Type { get; set; } = OlMeetingRecipientType.olRequired;

        /// <summary>True once resolved: the stand-in has no address book, so an address with an @ resolves.</summary>
        public bool Resolved { get; private set; }

        public bool Resolve() { Resolved = Name != null && Name.Contains("@"); return Resolved; }
    }
}
