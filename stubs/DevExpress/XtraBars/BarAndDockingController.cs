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
    }
}
