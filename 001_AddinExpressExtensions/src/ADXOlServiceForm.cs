/*
 * Builds a form that takes the host window's client layout, creating its region, theme,
 * app-window, container and container-pane objects. Layout tweaks apply only to inspectors at
 * HostVersion 11, and border drawing does nothing.
 */
#pragma warning disable 1591

using System;

namespace AddinExpress.Extensions
{
  internal class ADXOlServiceForm : ADXForm
  {
    public ADXOlServiceForm()
    {
      using (new LogIndent("ADXOlServiceForm"))
      {
        this.fIsClientLayout = true;
        this.fAdxLayout = ADXWindowLayout.Client;
      }
    }

    internal override void CreateAdxObjectInstances()
    {
      this.fFormRegion = new AdxFormRegion(this);
      this.fTheme = new AdxTheme();
      this.fAppWindow = new AdxAppWindow(this);
      this.fContainer = new AdxContainer(this);
      // HostVersion 15 gets AdxContainerPaneOL2013 and every other version gets
      // AdxContainerPaneOL, both wrapping the container created just above.
      if (this.HostVersion == 15)
        this.fContainerPane = new AdxContainerPaneOL2013(this.fContainer);
      else
        this.fContainerPane = new AdxContainerPaneOL(this.fContainer);
    }

    internal override void OffsetFormPosition(ADXWindowLayout layout)
    {
      if (this.HostVersion != 11 || !this.IsInspector() || this.fItemType == 13)
        return;
      if (this.AdxLayout == ADXWindowLayout.Client)
      {
        // In client layout the form moves up one pixel, and the app window moves up one and grows
        // one taller.
        this.ScreenPos.y -= 1;
        this.AppWindow.ScreenPos.y -= 1;
        this.AppWindow.ScreenPos.cy += 1;
      }
    }

    internal override void DrawBorder()
    {
    }

    internal override bool OSCConnected
    {
      get
      {
        return this.SocialConnectorAddinConnected;
      }
    }

    internal override bool AdxLockWindowUpdate(IntPtr HwndLock)
    {
      // Skips locking and reports success at HostVersion 14 or higher.
      if (this.HostVersion >= 14)
        return true;
      return WindowsAPI.APILockWindowUpdate(HwndLock);
    }
  }
}
