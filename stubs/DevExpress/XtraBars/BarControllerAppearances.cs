// Stands in for the appearances of DevExpress.XtraBars.BarAndDockingController.AppearancesBar: the look of
// the bars, by state.
namespace DevExpress.XtraBars
{
    public class BarControllerAppearances
    {
        public DevExpress.Utils.StateAppearances BarAppearance { get; } = new DevExpress.Utils.StateAppearances();
    }
}
