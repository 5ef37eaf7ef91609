// Stand-in for DevComponents.DotNetBar.Controls.GroupPanel: a plain WinForms panel whose style settings are kept.
namespace DevComponents.DotNetBar.Controls
{
    public class GroupPanel : System.Windows.Forms.Panel
    {
        private readonly ElementStyle style = new ElementStyle();
        public System.Drawing.Color CanvasColor { get; set; }
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        /// <summary>Whether the panel draws a shadow (kept; the stand-in draws none).</summary>
        public bool IsShadowEnabled { get; set; }
        [System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
        public ElementStyle Style { get { return style; } }
    }
}
