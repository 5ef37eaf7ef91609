// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroupAppearances: the header and
// active appearances of a group (small and large icon modes).
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarGroupAppearances
    {
        public Infragistics.Win.Appearance HeaderAppearance { get; } = new Infragistics.Win.Appearance();
        public Infragistics.Win.Appearance ActiveAppearance { get; } = new Infragistics.Win.Appearance();
        public Infragistics.Win.Appearance ActiveHeaderAppearance { get; } = new Infragistics.Win.Appearance();
    }
}
