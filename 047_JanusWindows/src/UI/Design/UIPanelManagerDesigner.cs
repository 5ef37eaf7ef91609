/*
 * Design-time support for the dock panel manager: it listens to the manager's drag and auto-hide
 * events and to host and selection events, and turns them into component-change notices grouped in
 * designer transactions, so each user action is one undo step. A drop opens dragTrans, which is
 * closed either by PanelManagerDesigner_EndPanelDragTransaction or by a
 * PanelManagerDesigner_RaiseComponentChanged with a matching name. An auto-hide toggle opens
 * autoHideTrans on Changing and commits it on Changed for the same panel. The verb dialogs share
 * one pattern: open a transaction, raise changing, show the dialog, then commit on OK or cancel
 * otherwise.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;
using System.Windows.Forms;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.UI.Design
{
	public class UIPanelManagerDesigner : ComponentDesigner
	{
		/// <summary>
		/// Typed view of Component, set in Initialize.
		/// </summary>
		private UIPanelManager panelManager;
		/// <summary>
		/// Open drag transaction, or null; it is cleared after commit.
		/// </summary>
		private DesignerTransaction dragTrans = null;
		/// <summary>
		/// Pending auto-hide transaction and the panel that opened it; a Changed event for any
		/// other panel leaves it open.
		/// </summary>
		private DesignerTransaction autoHideTrans = null;
		private UIPanelBase panelAutoHideTrans = null;
		/// <summary>
		/// True once the host has finished loading; IsHostLoaded adds further checks on top of this
		/// flag.
		/// </summary>
		private bool isHostLoaded = false;

		public UIPanelManagerDesigner() { AssemblyLoaderHelper.AttachCurrentDomainEvents(); }

		private void OnPanelDrop(object sender, PanelDragDropEventArgs e)
		{
			// The transaction stays open after this handler returns;
			// PanelManagerDesigner_EndPanelDragTransaction later raises the changed notice and
			// commits it.
			IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
			if (host != null)
				dragTrans = host.CreateTransaction("Drag Panel " + e.Panel.Name);

			IComponentChangeService ics = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			if (ics != null)
				this.NotifyChange(ics, false);
		}
		private void OnPanelStartDrag(object sender, PanelActionCancelEventArgs e)
		{
			ISelectionService iss = (ISelectionService)GetService(typeof(ISelectionService));
			if (iss != null)
			{
				// Replaces the current selection with the manager alone.
				ArrayList comps = new ArrayList();
				comps.Add(Component);
				iss.SetSelectedComponents(comps);
			}
		}
		private void NotifyChange(IComponentChangeService ics, bool changeComplete)
		{
			// A null member names no single property, so the manager as a whole is reported as
			// changing or changed.
			if (!changeComplete)
				ics.OnComponentChanging(panelManager, null);
			else
				ics.OnComponentChanged(panelManager, null, null, null);
		}

		public override void Initialize(IComponent component)
		{
			// base.Initialize must run first because Component is read from it.
			base.Initialize(component);

			panelManager = (UIPanelManager)Component;
			DesignHelper.SetPanelManagerDesigner(panelManager, this);
			panelManager.PanelStartDrag += new PanelActionCancelEventHandler(OnPanelStartDrag);
			panelManager.PanelDrop += new PanelDragDropEventHandler(OnPanelDrop);
			panelManager.PanelAutoHideChanging += new PanelActionCancelEventHandler(OnPanelAutoHideChanging);
			panelManager.PanelAutoHideChanged += new PanelActionEventHandler(OnPanelAutoHideChanged);

			IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
			if (host != null) 
			{
				host.LoadComplete += new EventHandler(OnHostLoadComplete);
                // LoadComplete is raised only at the end of a load, so a manager added to an
                // already loaded designer marks itself loaded here.
                if (!host.Loading)
                    this.isHostLoaded = true;

				// Initialize fails with InvalidOperationException when another UIPanelManager is
				// already sited in the same container.
				foreach (IComponent comp in Component.Site.Container.Components)
					if (comp != panelManager && comp is UIPanelManager)
						throw new System.InvalidOperationException("Only one UIPanelManager can be used in a control.");

				// Defaults the docking host to the designed root control when none is set.
				if (panelManager.ContainerControl == null && host.RootComponent is Control)
					panelManager.ContainerControl = (Control)host.RootComponent;

				// Floating panels are hidden while the designer is deactivated and shown again
				// when it is activated.
				host.Deactivated += new EventHandler(OnHostDeactivated);
				host.Activated += new EventHandler(OnHostActivated);

				ISelectionService sv = (ISelectionService)GetService(typeof(ISelectionService));
				if (sv != null)
				{
					// Any selection change ends a panel drag that is still in progress.
					sv.SelectionChanging += new EventHandler(this.OnSelectionChanged);
				}
			}
		}
		private void OnPanelAutoHideChanging(object sender, PanelActionCancelEventArgs e)
		{
		    this.SelectContainer();
		    // Only the first Changing event opens a transaction; later ones that arrive before the
		    // matching Changed join it.
		    if (autoHideTrans == null)
			{
				this.panelAutoHideTrans = e.Panel;
				this.autoHideTrans = StartTransaction("Panel AutoHide");
			}
			System.ComponentModel.Design.IComponentChangeService ics = (System.ComponentModel.Design.IComponentChangeService)GetService(
				typeof(System.ComponentModel.Design.IComponentChangeService));
			if (ics != null)
			{
				// The AutoHide descriptor, matched ignoring case, lets the change service record
				// that property's old value.
				PropertyDescriptor propDescrip = TypeDescriptor.GetProperties(e.Panel).Find("AutoHide", true);
				if (propDescrip != null)
					ics.OnComponentChanging(e.Panel, propDescrip);
			}
		}
		private void OnPanelAutoHideChanged(object sender, PanelActionEventArgs e)
		{
			IComponentChangeService ics = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			if (ics != null)
			{
				PropertyDescriptor propDescrip = TypeDescriptor.GetProperties(e.Panel).Find("AutoHide", true);
				if (propDescrip != null)
					ics.OnComponentChanged(e.Panel, propDescrip, !e.Panel.AutoHide, e.Panel.AutoHide);
			}
			// Commits only for the panel that opened the transaction, then clears both fields so
			// the next toggle opens a fresh one.
			if (this.autoHideTrans != null && e.Panel == this.panelAutoHideTrans)
			{
				this.autoHideTrans.Commit();
				this.autoHideTrans = null;
				this.panelAutoHideTrans = null;
			}
		}
		private void OnSelectionChanged(object sender, EventArgs e)
		{
			DesignHelper.PerformEndDrag(panelManager);
		}
		private bool IsHostLoaded
		{
			get 
			{
				// Returns false until loaded. After that it is false without a host, or while a
				// Control root is being disposed, so callers can skip work during teardown; a
				// non-Control root counts as loaded.
				if (!this.isHostLoaded)
					return false;

				IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
				return (host != null && (!(host.RootComponent is Control) || !((Control)host.RootComponent).Disposing));
			}
		}
		private void OnHostLoadComplete(object sender, EventArgs e)
		{
			this.isHostLoaded = true;
			DesignHelper.EndPanelManagerInitialize(this.panelManager);
		}
		private void OnHostDeactivated(object sender, EventArgs e)
		{
			DesignHelper.SetFloatingPanelsVisibility(panelManager, false);
		}
		private void OnHostActivated(object sender, EventArgs e)
		{
			DesignHelper.SetFloatingPanelsVisibility(panelManager, true);
		}
		public override DesignerVerbCollection Verbs
		{
			get
			{
				// A new collection is built on each read, so the five verbs always appear in this
				// order.
				DesignerVerbCollection verbs = new DesignerVerbCollection();
				verbs.Add(new DesignerVerb("Panel Manager Designer...", new EventHandler(this.OnCustomize)));
				verbs.Add(new DesignerVerb("Add Panel Wizard...", new EventHandler(this.OnPanelAdded)));
				verbs.Add(new DesignerVerb("AutoHide Panels...", new EventHandler(OnAutoHideClick)));
				verbs.Add(new DesignerVerb("Closed Panels...", new EventHandler(OnClosedClick)));
				verbs.Add(new DesignerVerb("About", new EventHandler(OnAbout)));
				return verbs;
			}
		}

		private void OnAbout(object sender, EventArgs e)
		{
			DesignHelper.ShowAboutBox((UIPanelManager)this.Component);
		}
		private void OnAutoHideClick(object sender, EventArgs e)
		{
			if (this.Component is UIPanelManager) 
			{
				IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
				DesignerTransaction trans = null;
				// Without a host, neither a transaction nor the changing notice is issued, though
				// the dialog still runs.
				if (host != null)
				{
					trans = host.CreateTransaction("AutoHide Panels");
					NotifyChange(false);
				}

				DialogResult res = DesignHelper.ShowAutoHidePanelsDialog((UIPanelManager)this.Component);

				// OK reports the change and commits; any other result cancels the transaction.
				if (res == DialogResult.OK)
				{
					NotifyChange(true);
					if (trans != null)
						trans.Commit();
				}
				else if (trans != null)
					trans.Cancel();
			}
		}
		private void OnClosedClick(object sender, EventArgs e)
		{
			if (this.Component is UIPanelManager) 
			{
				IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
				DesignerTransaction trans = null;
				if (host != null)
				{
					trans = host.CreateTransaction("Closed Panels");
					NotifyChange(false);
				}

				DialogResult res = DesignHelper.ShowClosedPanelsDialog((UIPanelManager)this.Component);

				if (res == DialogResult.OK)
				{
					NotifyChange(true);
					if (trans != null)
						trans.Commit();
				}
				else if (trans != null)
					trans.Cancel();
			}
		}
		private void OnCustomize(object sender, EventArgs e)
		{
			try 
			{
				// Any exception from the dialog is shown in a message box instead of reaching the
				// host.
				UIPanelManager pm = this.Component as UIPanelManager;
				if (pm != null)
				{
					IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
					DesignerTransaction trans = null;
					if (host != null)
					{
						trans = host.CreateTransaction("Panel Manager Designer");
						NotifyChange(false);
					}

					DialogResult res = DesignHelper.ShowPanelManagerDesignerDialog(pm);

					if (res == DialogResult.OK)
					{
						NotifyChange(true);
						if (trans != null)
							trans.Commit();
					}
					else if (trans != null)
						trans.Cancel();
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.ToString(), "OnCustomize");
			}
		}
		private void OnPanelAdded(object sender, EventArgs e)
		{
			if (this.panelManager != null)
			{
				DesignerTransaction trans = null;
				try 
				{
					IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
                    if (host != null)
                    {
                        trans = host.CreateTransaction("Add Panel");
                        NotifyChange(false);
                    }

					AddPanelWizard wiz = new AddPanelWizard();
					UIPanelBase p = wiz.CreatePanel(this.panelManager);
					// A null result means the wizard created nothing, so the transaction is
					// cancelled.
					if (p != null)
					{
						// Only unsited objects are added, named after the panel: a panel uiPanel1
						// gives uiPanel1Container for a UIPanel's inner container and
						// uiPanel1CaptionContainer for its caption control.
						if(p.Container == null) {
							this.panelManager.Container.Add(p, p.Name);
							if(p is Janus.Windows.UI.Dock.UIPanel) this.panelManager.Container.Add(((Janus.Windows.UI.Dock.UIPanel)p).InnerContainer, p.Name+"Container");
						}
						if(p.ContainerCaptionControl!=null && p.ContainerCaptionControl.Container==null)
							this.panelManager.Container.Add(p.ContainerCaptionControl, p.Name + "CaptionContainer");
						NotifyChange(true);
						if (trans != null)
							trans.Commit();
					}
					else if (trans != null)
						trans.Cancel();
				}
				catch (Exception ex)
				{
					// Cancels before showing the error, so a partly added panel is not committed.
					if (trans != null)
						trans.Cancel();
					MessageBox.Show(ex.ToString());
				}
			}
		}
		/// <summary>
		/// The getter runs the full IsHostLoaded check; the setter writes only the raw flag.
		/// </summary>
		public bool PanelManagerDesigner_IsHostLoaded { get { return this.IsHostLoaded; } set { this.isHostLoaded = value; } }
		private void NotifyChange(bool changeComplete)
		{
			// Looks the service up on each call; failures are shown in a message box and not
			// rethrown.
			try
			{
				IComponentChangeService ics = (IComponentChangeService)GetService(typeof(IComponentChangeService));
				if (ics != null)
					this.NotifyChange(ics, changeComplete);
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.ToString(), "Error in NotifyChange");
			}
		}
		public void PanelManagerDesigner_NotifyChange(bool changeComplete)
		{
			NotifyChange(changeComplete);
		}
		private DesignerTransaction StartTransaction(string name)
		{
			// Returns null without a host; each caller checks for null before Commit.
			IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
			if (host != null)
			{
				return host.CreateTransaction(name);
			}
			return null;
		}
		public DesignerTransaction PanelManagerDesigner_StartTransaction(string name)
		{
			return StartTransaction(name);
		}
		private void SelectContainer()
		{
			ISelectionService sv = (ISelectionService)GetService(typeof(ISelectionService));
			if (sv != null)
			{
				ArrayList comps = new ArrayList();
				comps.Add(panelManager);
				sv.SetSelectedComponents(comps);
			}
		} 
		public void PanelManagerDesigner_SelectContainer()
		{
			this.SelectContainer();
		}
		public void PanelManagerDesigner_EndPanelDragTransaction(UIPanelBase panel, UIPanelBase groupCreated)
		{
			// Does nothing when no drag transaction is open; otherwise the changed notice is
			// raised before Commit so it falls inside the transaction.
			if (this.dragTrans != null)
			{
				this.NotifyChange(true);
				this.dragTrans.Commit();
				this.dragTrans = null;
			}
		}
		public void PanelManagerDesigner_RaiseComponentChanging(string transactionName, UIPanelBase panel)
		{
			// An empty name opens nothing and only raises changing inside any open transaction; a
			// non-empty name opens one only when none is already open.
			if (transactionName.Length > 0 && this.dragTrans == null)
				this.dragTrans = this.StartTransaction(transactionName);

			IComponentChangeService ics = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			if (ics != null)
			{
				ics.OnComponentChanging(panel, null);
			}
		}
		public void PanelManagerDesigner_RaiseComponentChanged(string transactionName, UIPanelBase panel)
		{
			IComponentChangeService ics = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			if (ics != null)
			{
				ics.OnComponentChanged(panel, null, null, null);
			}

			// Commits only when the open transaction's description equals transactionName: after
			// Changing("Move", p) opens Move, Changed("Move", p) commits it, while Changed("", p)
			// leaves it open.
			if (this.dragTrans != null && this.dragTrans.Description == transactionName)
			{
				this.dragTrans.Commit();
				this.dragTrans = null;
			}
		}
	}
}
