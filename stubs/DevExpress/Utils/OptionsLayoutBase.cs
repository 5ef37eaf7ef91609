// Stands in for DevExpress.Utils.OptionsLayoutBase (outside code that can't be had): what a saved or restored layout holds.
namespace DevExpress.Utils
{
    public class OptionsLayoutBase
    {
        /// <summary>Every part of the layout.</summary>
        public static OptionsLayoutBase FullLayout { get; } = new OptionsLayoutBase();
    }
}
