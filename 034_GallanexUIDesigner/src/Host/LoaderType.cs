namespace Gallanex.UI.Designer.Host
{
    /// <summary>How a design surface loads and saves its root component.</summary>
    public enum LoaderType
    {
        BasicDesignerLoader = 0,
        CodeDomDesignerLoader = 1,
        NoLoader = 2
    }
}
