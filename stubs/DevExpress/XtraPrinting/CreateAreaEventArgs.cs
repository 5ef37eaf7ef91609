// Stands in for DevExpress.XtraPrinting.CreateAreaEventArgs (outside code that can't be had): the area of a printed page being made.
namespace DevExpress.XtraPrinting
{
    public class CreateAreaEventArgs : System.EventArgs
    {
        public CreateAreaEventArgs() : this(new BrickGraphics(new Page())) { }

        public CreateAreaEventArgs(BrickGraphics graph) { Graph = graph; }

        /// <summary>What the handler draws the area's bricks with.</summary>
        public BrickGraphics Graph { get; }
    }
}
