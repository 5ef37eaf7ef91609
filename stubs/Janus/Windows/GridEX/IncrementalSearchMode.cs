// Stands in for Janus.Windows.GridEX.IncrementalSearchMode: how typing in a grid finds a row.
namespace Janus.Windows.GridEX
{
    public enum IncrementalSearchMode
    {
        None,
        Row,
        EntireText,
        AlwaysWildcard,
        FirstCharacter,
        AllCharacters,
        EveryCharacter,
        StartsWithPattern,
        Contains
    }
}
