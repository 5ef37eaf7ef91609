// Stands in for DevExpress.Utils.AppearanceObject (outside code that can't be had): the colours and font an editor
// draws with; setting one marks it in use, as DevExpress does.
namespace DevExpress.Utils
{
    public class AppearanceObject
    {
        private System.Drawing.Color backColor = System.Drawing.Color.Empty;
        private System.Drawing.Color foreColor = System.Drawing.Color.Empty;
        private System.Drawing.Font font;

        public AppearanceOptions Options { get; } = new AppearanceOptions();

        /// <summary>How the text is laid out (alignment).</summary>
        public TextOptions TextOptions { get; } = new TextOptions();

        public System.Drawing.Color BackColor
        {
            get { return backColor; }
            set { backColor = value; Options.UseBackColor = !value.IsEmpty; }
        }

        /// <summary>The second colour of a gradient fill.</summary>
        public System.Drawing.Color BackColor2 { get; set; }

        public System.Drawing.Color ForeColor
        {
            get { return foreColor; }
            set { foreColor = value; Options.UseForeColor = !value.IsEmpty; }
        }

        private System.Drawing.Color borderColor = System.Drawing.Color.Empty;

        public System.Drawing.Color BorderColor
        {
            get { return borderColor; }
            set { borderColor = value; Options.UseBorderColor = !value.IsEmpty; }
        }

        public System.Drawing.Font Font
        {
            get { return font; }
            set { font = value; Options.UseFont = value != null; }
        }

        /// <summary>Draws the text in the rectangle with the appearance's font and fore colour.</summary>
        public void DrawString(DevExpress.Utils.Drawing.GraphicsCache cache, string text, System.Drawing.Rectangle bounds)
        {
            System.Windows.Forms.TextRenderer.DrawText(cache.Graphics, text, font ?? System.Windows.Forms.Control.DefaultFont, bounds,
                foreColor.IsEmpty ? System.Drawing.SystemColors.ControlText : foreColor, System.Windows.Forms.TextFormatFlags.VerticalCenter | System.Windows.Forms.TextFormatFlags.EndEllipsis);
        }

        /// <summary>Takes the other appearance's colours, font, text layout and which of them are in use.</summary>
        public void Assign(AppearanceObject source)
        {
            if (source == null) return;
            backColor = source.backColor;
            BackColor2 = source.BackColor2;
            foreColor = source.foreColor;
            borderColor = source.borderColor;
            font = source.font;
            Options.UseBackColor = source.Options.UseBackColor;
            Options.UseForeColor = source.Options.UseForeColor;
            Options.UseFont = source.Options.UseFont;
            Options.UseTextOptions = source.Options.UseTextOptions;
            Options.UseBorderColor = source.Options.UseBorderColor;
            TextOptions.HAlignment = source.TextOptions.HAlignment;
            TextOptions.VAlignment = source.TextOptions.VAlignment;
            TextOptions.WordWrap = source.TextOptions.WordWrap;
        }

        /// <summary>The image shown, as set.</summary>
        public System.Drawing.Image Image { get; set; }
    }
}
