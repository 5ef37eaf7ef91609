// Stands in for Microsoft.Office.Interop.Word.Application (Word's automation object): keeps whether it is
// shown; Quit ends it.
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    [ProgId("Word.Application")]
    public class Application
    {
        public bool Visible { get; set; }

        /// <summary>True once Quit was called.</summary>
        public bool HasQuit { get; private set; }

        public void Quit(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            HasQuit = true;
        }
    }
}
