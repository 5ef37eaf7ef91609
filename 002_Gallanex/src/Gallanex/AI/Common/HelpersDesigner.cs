namespace Gallanex.AI.Common
{
    /// <summary>
    /// The designer's helpers. No folder holds them: the designer toolbar (DesignerToolbarForm) imports them with
    /// `using static` but calls none of them, so the class is declared without members.
    /// </summary>
    public static class HelpersDesigner
    {
    }
}
