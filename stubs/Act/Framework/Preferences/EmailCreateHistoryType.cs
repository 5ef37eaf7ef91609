// Stands in for Act.Framework.Preferences.Enums.EmailCreateHistoryType (outside code that can't be had): whether
// the host records a history for an e-mail it creates.
namespace Act.Framework.Preferences.Enums
{
    public enum EmailCreateHistoryType { PromptUser }
}
