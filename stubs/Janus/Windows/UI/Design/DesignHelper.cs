// Stands in for the design-time helper of the Janus panel manager and command bars: panel groups,
// the panel info the serializer writes, drags, and the designer dialogs.
using System.Collections;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Janus.Windows.Common.Design;
using Janus.Windows.UI.CommandBars;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.UI.Design
{

    public static class DesignHelper
    {
        private static readonly ConditionalWeakTable<UIPanelManager, object> designers = new ConditionalWeakTable<UIPanelManager, object>();
        private static readonly ConditionalWeakTable<UIPanelManager, PanelDragHandler> dragHandlers = new ConditionalWeakTable<UIPanelManager, PanelDragHandler>();

        public static void SetPanelManagerDesigner(UIPanelManager manager, object designer)
        {
            designers.Remove(manager);
            designers.Add(manager, designer);
        }

        public static object GetCurrentDesigner(UIPanelManager manager)
        {
            object designer;
            return designers.TryGetValue(manager, out designer) ? designer : null;
        }

        public static IMessageFilter GetDragHandler(UIPanelManager manager)
        {
            return dragHandlers.GetValue(manager, m => new PanelDragHandler(m));
        }

        public static void PerformEndDrag(UIPanelManager manager)
        {
            ((PanelDragHandler)GetDragHandler(manager)).EndDrag();
        }

        public static void ForceEndPanelResize(UIPanelBase panel)
        {
            panel.Capture = false;
        }

        /// <summary>Puts the top-level panels on the manager's container control, docked as set.</summary>
        public static void EndPanelManagerInitialize(UIPanelManager manager)
        {
            if (manager.ContainerControl == null)
                return;
            foreach (UIPanelBase panel in manager.Panels)
                if (panel.Parent == null)
                    manager.ContainerControl.Controls.Add(panel);
        }

        /// <summary>Drops groups left without panels (static groups stay).</summary>
        public static void RemoveObsoleteGroups(UIPanelManager manager)
        {
            RemoveEmptyGroups(manager.Panels);
        }

        private static void RemoveEmptyGroups(UIPanelCollection panels)
        {
            for (int i = panels.Count - 1; i >= 0; i--)
            {
                UIPanelGroup group = panels[i] as UIPanelGroup;
                if (group == null)
                    continue;
                RemoveEmptyGroups(group.Panels);
                if (group.Panels.Count == 0 && !group.StaticGroup)
                    panels.RemoveAt(i);
            }
        }

        public static void GetPanelInfo(UIPanelManager manager, ref IEnumerable dockingPanels, ref IEnumerable floatingPanels)
        {
            ArrayList docking = new ArrayList();
            ArrayList floating = new ArrayList();
            foreach (UIPanelBase panel in manager.Panels)
                (panel.DockStyle == PanelDockStyle.Floating ? floating : docking).Add(new PanelInfo(panel, null));
            dockingPanels = docking;
            floatingPanels = floating;
        }

        /// <summary>The component whose Panels hold the panel: its group, else the manager.</summary>
        public static IComponent GetPanelOwner(UIPanelBase panel)
        {
            if (panel.ParentGroup != null)
                return panel.ParentGroup;
            return panel.PanelManager;
        }

        public static bool IsPanelGroupTab(UIPanelGroup group)
        {
            return group.GroupStyle == PanelGroupStyle.Tab;
        }

        /// <summary>Puts a new group of the given style where the panel was and moves the panel into it.</summary>
        public static void CreatePanelGroup(IContainer container, UIPanelManager manager, UIPanelBase panel, PanelGroupStyle groupStyle)
        {
            UIPanelGroup group = new UIPanelGroup();
            group.GroupStyle = groupStyle;
            group.DockStyle = panel.DockStyle;
            if (container != null)
                container.Add(group);
            UIPanelCollection owner = panel.ParentGroup != null ? panel.ParentGroup.Panels : manager.Panels;
            int index = owner.IndexOf(panel);
            owner.Remove(panel);
            owner.Insert(index < 0 ? owner.Count : index, group);
            group.Panels.Add(panel);
        }

        public static void SetFloatingPanelsVisibility(UIPanelManager manager, bool visible)
        {
            foreach (UIPanelBase panel in manager.Panels)
                if (panel.DockStyle == PanelDockStyle.Floating)
                    panel.Visible = visible;
        }

        public static void ShowAboutBox(UIPanelManager manager)
        {
            PropertiesDialog.ShowAbout(manager);
        }

        public static DialogResult ShowPanelManagerDesignerDialog(UIPanelManager manager)
        {
            return PropertiesDialog.Show("Panel Manager Designer", manager);
        }

        public static DialogResult ShowAutoHidePanelsDialog(UIPanelManager manager)
        {
            return PropertiesDialog.Show("AutoHide Panels", manager);
        }

        public static DialogResult ShowClosedPanelsDialog(UIPanelManager manager)
        {
            return PropertiesDialog.Show("Closed Panels", manager);
        }

        public static DialogResult ShowCommandBarsDesignerDialog(UICommandManager commandManager)
        {
            return PropertiesDialog.Show("Command Bars Designer", commandManager);
        }
    }
}
