// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroupSettings: a group's appearances.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarGroupSettings
    {
        public UltraExplorerBarGroupAppearances AppearancesSmall { get; } = new UltraExplorerBarGroupAppearances();
        public UltraExplorerBarGroupAppearances AppearancesLarge { get; } = new UltraExplorerBarGroupAppearances();
    }
}
