// Stands in for DevExpress.Utils.StateAppearances: an element's appearance in its normal state.
namespace DevExpress.Utils
{
    public class StateAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
    }
}
