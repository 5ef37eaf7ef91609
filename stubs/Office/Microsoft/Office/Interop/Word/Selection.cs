// Stands in for Microsoft.Office.Interop.Word.Selection: the selection of the active document (a range of its
// text); typing goes in at it.
namespace Microsoft.Office.Interop.Word
{
    public class Selection : Range
    {
        /// <summary>The selected range (the selection itself).</summary>
        public Range Range { get { return this; } }

        /// <summary>Types the text in at the selection, which then follows it.</summary>
        public void TypeText(string Text)
        {
            this.Text += Text;
        }
    }
}
