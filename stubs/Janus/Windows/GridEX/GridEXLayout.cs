// Stands in for Janus.Windows.GridEX.GridEXLayout: a saved grid layout.

namespace Janus.Windows.GridEX
{
    public class GridEXLayout
    {
        public GridEXLayout()
        {
        }

        /// <summary>The layout as the designer saved it, kept as set.</summary>
        public string LayoutString { get; set; }

        private readonly Janus.Windows.Common.Layouts.JanusLayoutReferenceCollection layoutReferences = new Janus.Windows.Common.Layouts.JanusLayoutReferenceCollection();

        /// <summary>The objects (images ...) the layout refers to by path.</summary>
        public Janus.Windows.Common.Layouts.JanusLayoutReferenceCollection LayoutReferences { get { return layoutReferences; } }

        /// <summary>The grid the layout was taken from, if any.</summary>
        public GridEX GridEX { get; set; }

        /// <summary>Takes the grid's present state into the layout (the stand-in's layout keeps what was set on it).</summary>
        public void Update() { }
    }
}
