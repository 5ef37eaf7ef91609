// Stands in for Add-in Express's ADXForm (outside code that can't be had): the base of the forms the framework docks into a host (Outlook) window.
// Its host objects, layout and position are set by the framework (here: the host example), and the derived form overrides what differs.
using System;
using System.Windows.Forms;

namespace AddinExpress.Extensions
{
    public class ADXForm : Form
    {
        internal bool fIsClientLayout;
        internal ADXWindowLayout fAdxLayout;
        internal AdxFormRegion fFormRegion;
        internal AdxTheme fTheme;
        internal AdxAppWindow fAppWindow;
        internal AdxContainer fContainer;
        internal AdxContainerPane fContainerPane;
        internal int fItemType;
        internal bool fIsInspector;
        internal AdxWindowPos ScreenPos;

        /// <summary>The host's major version (11 is Outlook 2003, 15 is Outlook 2013).</summary>
        internal int HostVersion { get; set; }

        internal bool SocialConnectorAddinConnected { get; set; }

        internal ADXWindowLayout AdxLayout
        {
            get { return fAdxLayout; }
        }

        internal AdxAppWindow AppWindow
        {
            get { return fAppWindow; }
        }

        /// <summary>True when the form sits in an item window (inspector) rather than the main window (explorer).</summary>
        internal bool IsInspector()
        {
            return fIsInspector;
        }

        internal virtual void CreateAdxObjectInstances()
        {
        }

        internal virtual void OffsetFormPosition(ADXWindowLayout layout)
        {
        }

        internal virtual void DrawBorder()
        {
        }

        internal virtual bool OSCConnected
        {
            get { return false; }
        }

        internal virtual bool AdxLockWindowUpdate(IntPtr HwndLock)
        {
            return WindowsAPI.APILockWindowUpdate(HwndLock);
        }
    }
}
