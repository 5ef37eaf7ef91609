// Stands in for Janus.Windows.GridEX.View: how the grid shows its rows: a table or cards.
namespace Janus.Windows.GridEX
{
    public enum View
    {
        TableView,
        CardView,
        SingleCard
    }
}
