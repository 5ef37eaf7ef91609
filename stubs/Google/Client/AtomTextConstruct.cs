// Stand-in for Google.GData.Client.AtomTextConstruct: a text of an Atom entry, such as its title.
namespace Google.GData.Client
{
    public class AtomTextConstruct
    {
        public string Text { get; set; }
    }
}
