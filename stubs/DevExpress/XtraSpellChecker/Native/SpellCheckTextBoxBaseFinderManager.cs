// Stands in for DevExpress.XtraSpellChecker.Native.SpellCheckTextBoxBaseFinderManager: which finder locates the
// text box inside a kind of control (registered by the program for its own text boxes).
namespace DevExpress.XtraSpellChecker.Native
{
    public class SpellCheckTextBoxBaseFinderManager
    {
        private static readonly SpellCheckTextBoxBaseFinderManager instance = new SpellCheckTextBoxBaseFinderManager();
        private readonly System.Collections.Generic.Dictionary<System.Type, System.Type> classes = new System.Collections.Generic.Dictionary<System.Type, System.Type>();

        public static SpellCheckTextBoxBaseFinderManager Default { get { return instance; } }

        public void RegisterClass(System.Type controlType, System.Type finderType) { classes[controlType] = finderType; }
    }
}
