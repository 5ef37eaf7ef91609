// Stands in for Janus.Windows.Common.JanusSuperTip (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Common
{
    public class JanusSuperTip : System.ComponentModel.Component
    {
        public event System.EventHandler<Janus.Windows.Common.ToolTipPopUpEventArgs> ToolTipPopUp;

        /// <summary>Milliseconds a tip stays shown.</summary>
        public int AutoPopDelay { get; set; } = 5000;

        public System.Drawing.Font Font { get; set; }

        public System.Windows.Forms.ImageList ImageList { get; set; }

        private readonly System.Collections.Generic.Dictionary<object, SuperTipSettings> tips = new System.Collections.Generic.Dictionary<object, SuperTipSettings>();

        /// <summary>Gives the component its tip; null settings take it away.</summary>
        public void SetSuperTip(object component, SuperTipSettings settings)
        {
            if (settings == null)
                tips.Remove(component);
            else
                tips[component] = settings;
        }

        /// <summary>The component's tip, or null.</summary>
        public SuperTipSettings GetSuperTip(object component)
        {
            SuperTipSettings settings;
            return tips.TryGetValue(component, out settings) ? settings : null;
        }

    }
}
