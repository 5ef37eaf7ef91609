// Stands in for DevExpress.XtraRichEdit.API.Native.CharacterStyleCollection (outside code that can't be had): a document's character styles by name; a name not yet held is made on first use.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class CharacterStyleCollection
    {
        private readonly System.Collections.Generic.Dictionary<string, CharacterStyle> styles = new System.Collections.Generic.Dictionary<string, CharacterStyle>();

        public CharacterStyle this[string name]
        {
            get
            {
                CharacterStyle style;
                if (!styles.TryGetValue(name, out style))
                    styles[name] = style = new CharacterStyle { Name = name };
                return style;
            }
        }

        public int Count { get { return styles.Count; } }
    }
}
