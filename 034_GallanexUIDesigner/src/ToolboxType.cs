namespace Gallanex.UI.Designer
{
    /// <summary>The group of tools a MyToolbox lists.</summary>
    public enum ToolboxType
    {
        none = 0,
        windowsFormsToolTypes,
        componentsToolTypes,
        dataToolTypes,
        userControlsToolTypes,
        windowsFormsCustomTypes,
        windowsFormsContainerTypes,
        windowsFormsCascadeTypes,
        windowsFormsDialogs,
        windowsFormsPrinting,
        ACTAvailableFieldToolTypes,
        ACTNewFieldToolTypes,
        ACTCustomToolTypes,
        CodeSnippets,
        GenericControls,
        SpecializedControls
    }
}
