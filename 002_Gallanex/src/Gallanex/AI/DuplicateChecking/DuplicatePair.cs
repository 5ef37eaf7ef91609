namespace Gallanex.AI.DuplicateChecking
{
    /// <summary>
    /// One matched pair of rows in a DuplicateGroup (its Pairs list). Written from its caller, which
    /// uses no member of it: no folder holds it.
    /// </summary>
    public sealed class DuplicatePair
    {
    }
}
