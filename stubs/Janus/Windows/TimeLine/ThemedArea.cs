// Stands in for Janus.Windows.TimeLine.ThemedArea: the areas drawn with the system theme (flags).
namespace Janus.Windows.TimeLine
{
    [System.Flags]
    public enum ThemedArea { None = 0, ScrollBars = 1, Headers = 2, All = 3 }
}
