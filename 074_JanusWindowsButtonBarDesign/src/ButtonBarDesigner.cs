/*
 * Design-time support for a ButtonBar. The constructor installs the shared assembly-resolve hook,
 * and Initialize turns on drag and drop with no grid. Verbs open the groups and auto-format
 * dialogs or add a group or item, and each change goes through SetDirty or the component-change
 * events so the host marks the form modified. Left-button releases select the clicked group and
 * scroll items.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.ButtonBar;

namespace Janus.Windows.ButtonBar.Design {
	public class ButtonBarDesigner : ParentControlDesigner {
		public ButtonBarDesigner() {
			AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}

		private const int WM_LBUTTONDOWN = 0x0201;
		private const int WM_LBUTTONUP = 0x0202;
		
		#region Initialize (designer)
		
		public override void Initialize(IComponent component) {
			base.Initialize(component);
			EnableDragDrop( true );
			DrawGrid = false;
		}
		
		#endregion

		public override bool CanParent(Control control) {
				// Exact type match: a class derived from ButtonBarContainerControl is refused.
				if(control.GetType() == typeof(ButtonBarContainerControl))
					return true;
				
				return false;
		}
		
		#region Designer Verbs
		
		public override DesignerVerbCollection Verbs {
			get {
				DesignerVerb[] verbs = new DesignerVerb[]{
					new DesignerVerb("ButtonBar Designer", new EventHandler(OnDefineGroups)),
					new DesignerVerb("Auto Format", new EventHandler(OnAutoFormat)),
					new DesignerVerb("Add Group", new EventHandler(OnAddGroup)),
					new DesignerVerb("Add Item", new EventHandler(OnAddItem)),
					new DesignerVerb("About", new EventHandler(OnAbout))
				};
				return new DesignerVerbCollection(verbs);
			}
		}
		
		#region OnAbout event handler
		
		void OnAbout(object sender, EventArgs e) {
			DesignHelper.ShowAboutBox( (ButtonBar)Control );
		}
		
		#endregion

		#region OnDefineGroups event handler
		
		void OnDefineGroups(object sender, EventArgs e) {
			GroupsDesigner dlg = new GroupsDesigner();
			dlg.ButtonBar = (ButtonBar)Control;
			dlg.ShowDialog();
			// Only an OK result marks the form modified; the dialog is disposed either way.
			if(dlg.DialogResult == DialogResult.OK)
				SetDirty();
			dlg.Dispose();
		}
		
		#endregion
		
		#region SetDirty method
		
		/// <summary>
		/// Sets the modified flag which designer on the Form.
		/// </summary>
		void SetDirty() {
			// A change on AlphaMode is reported with fixed Auto and Custom values, not values read
			// from the control. The notification is what marks the form modified, and nothing is
			// reported when the site offers no change service.
			PropertyDescriptor myPropDescr = TypeDescriptor.GetProperties(Control)["AlphaMode"];
			IComponentChangeService changeService =
				(IComponentChangeService)Control.Site.GetService(typeof(IComponentChangeService));
			if (changeService != null) {
				changeService.OnComponentChanged( Control, myPropDescr, AlphaMode.Auto, AlphaMode.Custom);
			}
		}
		
		#endregion

		#region OnAddItem event handler
		
		void OnAddItem(object sender, EventArgs e) {
			ButtonBar bb = (ButtonBar)Control;
			// With no selected group, a new group is added before the item is created.
			if(bb.SelectedGroup == null)
				AddGroup();
			
			ButtonBarItem itm = new ButtonBarItem("New Item");
			ArrayList existingitems = new ArrayList(bb.SelectedGroup.Items.Count);
			foreach( ButtonBarItem item in bb.SelectedGroup.Items )
				existingitems.Add(item);
			// Keys start at Item1 and skip any taken key, ignoring case: with Item1 and Item2
			// present, the new item gets Item3.
			itm.Key = Utils.GetObjectKey(typeof(ButtonBarItem), "Item", 1, existingitems);
			bb.SelectedGroup.Items.Add(itm);
			SetDirty();
		}
		
		#endregion
				
		#region OnAddGroup event handler
		
		void OnAddGroup(object sender, EventArgs e) {
			AddGroup();
		}
		
		void AddGroup() {
			ButtonBar bb = (ButtonBar)Control;
			ButtonBarGroup grp = new ButtonBarGroup("New Group");
			ArrayList existinggroups = new ArrayList(bb.Groups.Count);
			foreach( ButtonBarGroup group in bb.Groups )
				existinggroups.Add(group);
			// Same key scheme as items: with Group1 present, the new group gets Group2.
			grp.Key = Utils.GetObjectKey(typeof(ButtonBarGroup), "Group", 1, existinggroups);
			bb.Groups.Add(grp);
			SetDirty();
		}
		
		#endregion

		#region OnAutoFormat event handler
		
		void OnAutoFormat(object sender, EventArgs e) {
			
			AutoFormatDialog dlg = new AutoFormatDialog();
			dlg.ButtonBar = (ButtonBar)Control;
			dlg.ShowDialog();
			
			if(dlg.DialogResult == DialogResult.OK) {		
				// The BackColor descriptor comes from the designer itself. The changed event
				// reports Color.Empty as the old value and the bar's current BackColor as the new
				// one.
				PropertyDescriptor myPropDescr = TypeDescriptor.GetProperties(this)["BackColor"];
				RaiseComponentChanging(myPropDescr);
				RaiseComponentChanged(myPropDescr, Color.Empty, ((ButtonBar)Control).BackColor);
			}
			dlg.Dispose();
			
		}
		#endregion
		
		#endregion

		#region WndProc
		protected override void WndProc(ref Message msg) {
			switch( msg.Msg ) {
				case WM_LBUTTONUP:
					ButtonBar bb = (ButtonBar)Control;
					// The cursor's screen position is used rather than the message coordinates,
					// converted to the bar's client space.
					Point pos = bb.PointToClient(Cursor.Position);
					foreach(ButtonBarGroup bg in bb.Groups) {
						// Every group is tested, so when bounds overlap the last matching group
						// ends up selected.
						if(DesignHelper.GetGroupBounds(bg).Contains(pos))
							bb.SelectedGroup = bg;
					}
					// Exceptions from the scroll hit tests or scrolling are swallowed.
					try {
						if(DesignHelper.IsPointOverScrollDown(bb, pos))
							DesignHelper.ScrollItemsDown(bb);
						else if(DesignHelper.IsPointOverScrollUp(bb, pos))
							DesignHelper.ScrollItemsUp(bb);
					} catch {}
				// Breaking falls through to the base call below, and the default case calls the
				// base and returns, so each message reaches the base once.
				break;
				default:
					base.WndProc(ref msg);
				return;
			}
			base.WndProc(ref msg);
		}
		#endregion
	}
}
