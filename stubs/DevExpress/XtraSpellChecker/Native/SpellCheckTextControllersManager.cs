// Stands in for DevExpress.XtraSpellChecker.Native.SpellCheckTextControllersManager: which text controller
// serves a kind of control (registered by the program for its own text boxes).
namespace DevExpress.XtraSpellChecker.Native
{
    public class SpellCheckTextControllersManager
    {
        private static readonly SpellCheckTextControllersManager instance = new SpellCheckTextControllersManager();
        private readonly System.Collections.Generic.Dictionary<System.Type, System.Type> classes = new System.Collections.Generic.Dictionary<System.Type, System.Type>();

        public static SpellCheckTextControllersManager Default { get { return instance; } }

        public void RegisterClass(System.Type controlType, System.Type controllerType) { classes[controlType] = controllerType; }
    }
}
