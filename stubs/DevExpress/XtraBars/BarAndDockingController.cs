// Stands in for DevExpress.XtraBars.BarAndDockingController (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class BarAndDockingController : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public BarAndDockingController() { }
        public BarAndDockingController(System.ComponentModel.IContainer container) { container?.Add(this); }

        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public BarManagerProperties PropertiesBar { get; } = new BarManagerProperties();
        /// <summary>The appearances of the bars of the managers this controller serves.</summary>
        public BarControllerAppearances AppearancesBar { get; } = new BarControllerAppearances();
        /// <summary>The name of the paint style the bars draw with (e.g. "OfficeXP").</summary>
        public string PaintStyleName { get; set; }
    }
}
