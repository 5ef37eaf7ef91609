// Stands in for Janus.Windows.UI.CommandBars.UIRebar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class UIRebar : System.Windows.Forms.Panel, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(); }

        /// <summary>The command manager whose command bars the rebar holds.</summary>
        public UICommandManager CommandManager { get; set; }

        private readonly UICommandBarCollection commandBars = new UICommandBarCollection();

        public UICommandBarCollection CommandBars { get { return commandBars; } }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }
        public Janus.Windows.UI.InheritableBoolean UseThemes { get; set; }
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public System.Drawing.Color OfficeCustomColor { get; set; }
        public Janus.Windows.UI.Office2007ColorScheme Office2007ColorScheme { get; set; }
    }
}
