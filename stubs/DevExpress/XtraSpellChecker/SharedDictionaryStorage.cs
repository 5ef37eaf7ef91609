// Stands in for DevExpress.XtraSpellChecker.SharedDictionaryStorage: dictionaries shared by every spell checker
// of the program.
namespace DevExpress.XtraSpellChecker
{
    public class SharedDictionaryStorage : System.ComponentModel.Component
    {
        private static readonly DictionaryCollection shared = new DictionaryCollection();

        public SharedDictionaryStorage() { }

        public SharedDictionaryStorage(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        /// <summary>The shared dictionaries (one collection for the program).</summary>
        public DictionaryCollection Dictionaries { get { return shared; } }
    }
}
