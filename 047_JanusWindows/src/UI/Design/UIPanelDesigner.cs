/*
 * Design-time behaviour for a single dock panel: Initialize stores the edited component, and the
 * private handlers either create a new panel in the selected panel's group or wrap the panel, or
 * its tab group, in a new group of a chosen style. Group creation runs inside one designer
 * transaction so the change can be undone as one step.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.UI.Design
{
	public class UIPanelDesigner : UIPanelBaseDesigner
	{
		/// <summary>
		/// Holds the component passed to Initialize; the panel property casts it to UIPanel on each
		/// read.
		/// </summary>
		private object _panel;

		public UIPanelDesigner() { AssemblyLoaderHelper.AttachCurrentDomainEvents(); }

		private UIPanel panel { get { return (UIPanel)_panel; } }
		public override void Initialize(IComponent component)
		{
			base.Initialize(component);
			_panel = component;
		}

		private void AddPanelToGroup(object sender, EventArgs e)
		{
			UIPanel p = new UIPanel();
			// Both the new panel and its InnerContainer are added to the design container so each
			// is sited; joining the selected panel's ParentGroup then places the new panel in that
			// same group.
			if (Control.Container != null)
			{
				Control.Container.Add(p);
				Control.Container.Add(p.InnerContainer);
			}
			p.ParentGroup = panel.ParentGroup;
		}
		private void OnGroupTiledHorizontal(object sender, EventArgs e)
		{
			// When the panel sits in a tab group, the whole tab group is passed on instead of the
			// panel itself.
			if (panel.ParentGroup != null && DesignHelper.IsPanelGroupTab(panel.ParentGroup))
				this.CreateGroup(panel.ParentGroup, PanelGroupStyle.TiledHorizontal);
			else
				this.CreateGroup(panel, Janus.Windows.UI.Dock.PanelGroupStyle.TiledHorizontal);
		}
		private void OnGroupTiledVertical(object sender, EventArgs e)
		{
			if (panel.ParentGroup != null && DesignHelper.IsPanelGroupTab(panel.ParentGroup))
				this.CreateGroup(panel.ParentGroup, PanelGroupStyle.TiledVertical);
			else
				this.CreateGroup(panel, Janus.Windows.UI.Dock.PanelGroupStyle.TiledVertical);
		}
		private void OnGroupTab(object sender, EventArgs e)
		{
			this.CreateGroup(panel, Janus.Windows.UI.Dock.PanelGroupStyle.Tab);
		}
		private void OnGroupTaskPane(object sender, EventArgs e)
		{
			this.CreateGroup(panel, Janus.Windows.UI.Dock.PanelGroupStyle.TaskPane);
		}
		private void OnGroupOutlook(object sender, EventArgs e)
		{
			this.CreateGroup(panel, PanelGroupStyle.Outlook);
		}

		/// <summary>
		/// Inside this method, panel is the parameter, which hides the panel property. Without a
		/// designer host no transaction is opened, but the group is still created.
		/// </summary>
		private void CreateGroup(UIPanelBase panel, PanelGroupStyle groupStyle)
		{
			IDesignerHost host = (IDesignerHost)this.GetService(typeof(IDesignerHost));
			DesignerTransaction t = null;
			if (host != null)
				t = host.CreateTransaction("Create Group");

			DesignHelper.CreatePanelGroup(Control.Container, PanelManager, panel, groupStyle);

			if (t != null)
				t.Commit();
		}
	}
}
