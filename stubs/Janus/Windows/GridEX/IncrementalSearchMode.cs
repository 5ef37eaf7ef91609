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
        Contains,
        BeginWith,
        StartsWith,
        StartsWithFirstColumn,
        CurrentColumnOnly,
        /// <summary>Searches all the columns.</summary>
        All,
        /// <summary>The first row whose text starts with what was typed, or else the nearest.</summary>
        StartsWithBestFit,
        /// <summary>The first row with a word that starts with what was typed.</summary>
        StartsWithPartialWord,
        /// <summary>The first row whose current column's text starts with what was typed.</summary>
        StartsWithCurrentColumn,
        /// <summary>The name other versions give All.</summary>
        AllColumns = All
    }
}
