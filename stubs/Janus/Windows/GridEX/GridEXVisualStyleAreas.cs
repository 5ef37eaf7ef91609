// Stands in for Janus.Windows.GridEX.GridEXVisualStyleAreas: the visual style of each area of a grid, kept as set.
namespace Janus.Windows.GridEX
{
    public class GridEXVisualStyleAreas
    {
        public VisualStyle CardsStyle { get; set; }
        public VisualStyle CheckBoxStyle { get; set; }
        public VisualStyle ControlBorderStyle { get; set; }
        public VisualStyle EditControlsStyle { get; set; }
        public VisualStyle GroupByBoxStyle { get; set; }
        public VisualStyle GroupRowsStyle { get; set; }
        public VisualStyle HeadersStyle { get; set; }
        public VisualStyle ScrollBarsStyle { get; set; }
        public VisualStyle TreeGliphsStyle { get; set; }
    }
}
