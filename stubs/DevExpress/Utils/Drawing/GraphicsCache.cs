// Stands in for DevExpress.Utils.Drawing.GraphicsCache (outside code that can't be had): a Graphics with the brushes
// drawn with kept for reuse.
namespace DevExpress.Utils.Drawing
{
    public class GraphicsCache
    {
        private readonly System.Collections.Generic.Dictionary<System.Drawing.Color, System.Drawing.SolidBrush> brushes = new System.Collections.Generic.Dictionary<System.Drawing.Color, System.Drawing.SolidBrush>();

        public GraphicsCache(System.Drawing.Graphics graphics) { Graphics = graphics; }

        public System.Drawing.Graphics Graphics { get; }

        /// <summary>A brush of that colour (the same one each time).</summary>
        public System.Drawing.Brush GetSolidBrush(System.Drawing.Color color)
        {
            System.Drawing.SolidBrush b;
            if (!brushes.TryGetValue(color, out b)) { b = new System.Drawing.SolidBrush(color); brushes[color] = b; }
            return b;
        }
    }
}
