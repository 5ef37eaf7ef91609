// Stands in for the list behind Janus.Windows.GridEX.GridEX.BuiltInTexts: the grid's own texts, by kind, that the program replaced.
namespace Janus.Windows.GridEX
{
    public class GridEXBuiltInTextList
    {
        private readonly System.Collections.Generic.Dictionary<GridEXBuiltInText, string> texts = new System.Collections.Generic.Dictionary<GridEXBuiltInText, string>();

        public string this[GridEXBuiltInText text]
        {
            get { string value; return texts.TryGetValue(text, out value) ? value : ""; }
            set { texts[text] = value; }
        }
    }
}
