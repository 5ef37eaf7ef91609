// Stand-in for Google.GData.Client.AtomPerson: an author of an Atom entry.
namespace Google.GData.Client
{
    public class AtomPerson
    {
        public string Name { get; set; }
    }
}
