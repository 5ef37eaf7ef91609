// Stands in for Janus.Windows.GridEX.GridEXEditorsControlStyle: how the cell editors of a grid look, kept as set.
namespace Janus.Windows.GridEX
{
    public class GridEXEditorsControlStyle
    {
        public ButtonAppearance ButtonAppearance { get; set; }
    }
}
