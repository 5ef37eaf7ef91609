/// <summary>
/// Sets up PreferencesAI settings stored in the fixed file ai_Pulse_Config.xml, using the given
/// local and shared folders. The two-argument constructor passes an empty database name.
/// </summary>
public class PreferencesPulse : PreferencesAI
{
    public PreferencesPulse(string preferenceFolderLocal,
        string preferenceFolderShared)
        : base(preferenceFolderLocal, preferenceFolderShared, string.Empty, "ai_Pulse_Config.xml")
    {
    }

    public PreferencesPulse(string preferenceFolderLocal,
        string preferenceFolderShared,
        string currentDatabaseName)
        : base(preferenceFolderLocal, preferenceFolderShared, currentDatabaseName, "ai_Pulse_Config.xml")
    {
    }
}
