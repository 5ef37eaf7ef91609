// Stands in for Janus.Windows.Common.Layouts.JanusLayoutReferenceCollection (outside code that can't be had): the
// objects a saved layout refers to.
namespace Janus.Windows.Common.Layouts
{
    public class JanusLayoutReferenceCollection : System.Collections.Generic.List<JanusLayoutReference>
    {
    }
}
