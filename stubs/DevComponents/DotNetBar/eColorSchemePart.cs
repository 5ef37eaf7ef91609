// Stand-in for DevComponents.DotNetBar.eColorSchemePart.
namespace DevComponents.DotNetBar
{
    public enum eColorSchemePart { None, PanelBackground, PanelBackground2, PanelBorder, PanelText, BarDockedBorder, BarDockedText, ItemPressedBackground, ItemPressedBackground2, ItemPressedBorder, ItemPressedText, ItemText }
}
