// Stands in for Microsoft.Office.Interop.Word.Application (Word's automation object): keeps whether it is
// shown; Quit ends it.
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    [ProgId("Word.Application")]
    public class Application
    {
        public bool Visible { get; set; }

        /// <summary>The open documents.</summary>
        public Documents Documents { get; } = new Documents();

        public WdWindowState WindowState { get; set; }

        /// <summary>The current selection: a range of the active document's text.</summary>
        public Selection Selection { get; } = new Selection();

        public Application() { Documents.Application = this; }

        /// <summary>The document worked on: the one activated last, else the one opened last (null with none open).</summary>
        public Document ActiveDocument { get { return Documents.FindLast(d => d.IsActive) ?? (Documents.Count > 0 ? Documents[Documents.Count - 1] : null); } }

        public int Top { get; set; }

        /// <summary>True once Quit was called.</summary>
        public bool HasQuit { get; private set; }

        public void Quit(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            HasQuit = true;
        }
    }
}
