// Stands in for DevExpress.LookAndFeel.DefaultLookAndFeel (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.LookAndFeel
{
    public class DefaultLookAndFeel : System.ComponentModel.Component
    {
        public DefaultLookAndFeel() { }

        public DefaultLookAndFeel(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        private readonly UserLookAndFeel lookAndFeel = new UserLookAndFeel();

        /// <summary>The look the application's controls take by default (kept).</summary>
        public UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }
    }
}
