// Stands in for Janus.Windows.Common.SuperTipSettings (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Common
{
    public class SuperTipSettings
    {
        public string Text { get; set; }

        public string HeaderText { get; set; }

        public string FooterText { get; set; }

        public System.Drawing.Image Image { get; set; }

        public System.Drawing.Image HeaderImage { get; set; }

        public System.Drawing.Image FooterImage { get; set; }

        public ToolTipStyle ToolTipStyle { get; set; }

        /// <summary>The component whose ImageList the tip's image indexes point into.</summary>
        public object ImageListProvider { get; set; }

        /// <summary>Whether the tip's text wraps (JanusSuperTip.Show draws it in a wrapping label).</summary>
        public bool WordWrap { get; set; }
    }
}
