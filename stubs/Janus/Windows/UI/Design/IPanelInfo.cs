// Stands in for the Janus panel-info interface: what the panel manager serializer writes of a panel
// in the BeginPanelInfo / EndPanelInfo block.
using System;
using System.Collections;
using System.Drawing;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.UI.Design
{

    public interface IPanelInfo
    {
        Guid PanelId { get; }
        PanelDockStyle DockStyle { get; }
        Size Size { get; }
        Point FloatingLocation { get; }
        int CurrentState { get; }
        bool IsGroup { get; }
        bool IsStaticGroup { get; }
        PanelGroupStyle GroupStyle { get; }
        IEnumerable Children { get; }
        IPanelInfo Parent { get; }
        int TileSize { get; }
    }
}
