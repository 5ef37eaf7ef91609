// Stands in for ACT!'s preference manager (ActFramework.Preferences): the preferences of the logged-on user.
// ACT! keeps them per user; the stand-in reads them from the Preference rows of the data file (User, Key, Value).
namespace Act.Framework
{
    public class PreferenceManager
    {
        internal PreferenceManager(ActFramework framework) { UserPreferences = new PreferenceSet(framework); }

        /// <summary>The logged-on user's preferences.</summary>
        public PreferenceSet UserPreferences { get; private set; }
    }
}
