using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.GridEX.Design;
namespace Janus.Windows.GridEX.Design
{
	/// <summary>
	/// Encapsulates the Control Designer for the GridEX. It provides all verbs avaliable.
	/// </summary>
	/// <remarks><c>GridEXDesigner</c> encapsulates a simple control designer that behaves as the designer
	/// of the Janus GridEX Control at design time.
	/// To use it, you should apply it to the GridEX instance just as the standard <c>ControlDesigner</c>
	/// :
	/// <code>
	/// [Designer(typeof(GridEXDesigner))]
	///	class MyControl
	///	{
	///	....
	///	}
	/// </code>
	/// After that, the control will draw it self through the GridEXDesigner.
	/// Commonly, you shouldn't use the <c>GridEXDesigner</c> object directly.
	/// </remarks>
	public class GridEXDesigner : System.Windows.Forms.Design.ControlDesigner
	{
		/// <summary>
		/// Default constructor
		/// </summary>
		public GridEXDesigner() : base()
		{
            // Hooks assembly resolution for the current domain before any grid type is touched, so
            // the designer can load grid types while hosted in Visual Studio.
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}

		public override void Initialize(IComponent component)
		{
			base.Initialize(component);
		}

		/// <summary>
		/// Gets a collection of designer avaliable to the Janus GridEX Control.
		/// </summary>
		/// <remarks>
		/// The verb collection represent the additional actions avaliable to the Control
		/// in current applicable.
		/// </remarks>
		public override DesignerVerbCollection Verbs
		{
			get
			{
				// A new verb collection is built on every read, so the handlers always bind to
				// this designer instance.
				DesignerVerb[] verbsList= new DesignerVerb[]			
					{
						new DesignerVerb("GridEX Designer...",new EventHandler(OnDesigner)),
						new DesignerVerb("Retrieve Structure",new EventHandler(OnRetrieveStructure)),
						new DesignerVerb("Retrieve Hierarchical Structure",new EventHandler(OnRetrieveHierarchicalStructure)),
						new DesignerVerb("Reset Defaults",new EventHandler(OnClearProperties)),
						new DesignerVerb("About",new EventHandler(OnAbout))
					};				
				return new DesignerVerbCollection(verbsList);
			}
		}

		/// <summary>
		/// Handles the <b>Retrieve Structure</b> verb command.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnRetrieveStructure(object sender,EventArgs e)
		{
			if (Control is GridEX)
			{
				GridEX grid = (GridEX)Control;
				// Retrieving structure needs a data source; an unbound grid has none to read
				// columns from.
				if (grid.BoundMode == BoundMode.UnBound)
				{
					MessageBox.Show("Can not retrieve structure in an unbound grid.",
                        "Janus GridEX Control", MessageBoxButtons.OK,
						MessageBoxIcon.Asterisk);
					return;
				}
				// The overwrite prompt appears only when a root table already exists; with no
				// layout there is nothing to lose.
				if (grid.RootTable != null && MessageBox.Show("This operation will overwrite the Table-Column layout you currently have. \n\r\n\rDo you want to continue?","Janus GridEX Control",MessageBoxButtons.YesNo,MessageBoxIcon.Exclamation)==DialogResult.No)
					return;
				
				// False retrieves only the top-level table; the hierarchical verb passes true to
				// include child tables.
				grid.RetrieveStructure(false);
				SetDirty();
			}
		}

		/// <summary>
		/// Handles the <b>About</b> verb command.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnAbout(object sender,EventArgs e)
		{
			DesignHelper.ShowAboutBox((GridEX)Control);
		}

		/// <summary>
		/// Handles the <b>Retreive Hierarchical Structure</b> verb command.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnRetrieveHierarchicalStructure(object sender,EventArgs e)
		{			
			if (Control is GridEX)
			{
				GridEX grid=(GridEX)Control;
				if (grid.BoundMode==BoundMode.UnBound)
				{
					MessageBox.Show("Can not retrieve structure in an unbound grid.",
                        "Janus GridEX Control", MessageBoxButtons.OK,
						MessageBoxIcon.Asterisk);
					return;
				}
				if (grid.RootTable!=null && MessageBox.Show("This operation will overwrite the Table-Column layout you currently have. \n\r\n\rDo you want to continue?","Janus GridEX Control",MessageBoxButtons.YesNo,MessageBoxIcon.Exclamation)==DialogResult.No)
					return;
				
				((GridEX)Control).RetrieveStructure(true);
				SetDirty();				
			}			
		}


		/// <summary>
		/// Handles the <b>GridDesigner</b> verb command.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnDesigner(object sender,EventArgs e)
		{
            if (DesignHelper.ShowGridEXDesigner((GridEX)Control) == DialogResult.OK)
				SetDirty();
		}

		/// <summary>
		/// Handles the <b>Reset Defaults</b> verb command.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnClearProperties(object sender,EventArgs e)
		{
            if (MessageBox.Show("Are you sure you want to lose all your settings in the control?","GridEX Control",MessageBoxButtons.YesNo)==DialogResult.Yes)
			{
				((GridEX)Control).Reset();
				SetDirty();
			}
		}

		/// <summary>
		/// Notifies the designer that the control has changed.
		/// </summary>
		/// <remarks>SetDirty will get the componentchange service and call the onComponent
		/// changed on the control.. this will update the layout in the InitializeCommponent.
		/// </remarks>
		private void SetDirty()
		{
			// The property is looked up on the designer, not the grid, and is passed to the change
			// service as the member that changed, so the serializer rewrites the layout in
			// InitializeComponent.
			PropertyDescriptor property=TypeDescriptor.GetProperties(this)["DesignTimeLayout"];
			try
			{
				// Control.Site is null when the control is not sited; the resulting exception is
				// caught below and only shown in a message box.
				IComponentChangeService componentChangeService =(IComponentChangeService)Control.Site.GetService(typeof(IComponentChangeService));
				if (componentChangeService!=null)
					componentChangeService.OnComponentChanged(Control,property,null,((GridEX)Control).DesignTimeLayout);
				
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
		}

		/// <summary>
		/// Probes whether the designer allows edits: OnComponentChanging throws when the component
		/// cannot be changed, so a throw means locked.
		/// </summary>
		internal bool Locked
		{
			get
			{
				try
				{
					IComponentChangeService componentChangeService =(IComponentChangeService)GetService(typeof(IComponentChangeService));
					if (componentChangeService!=null)
						componentChangeService.OnComponentChanging(null,null);
					return false;
				}
				catch
				{
					return true;
				}
			}
		}
		#region WndProc override

		private const int WM_MOUSEMOVE = 0x200;
		private const int WM_LBUTTONDOWN = 0x201;
		private const int WM_LBUTTONUP = 0x202;
		private const int WM_SETCURSOR = 0x20;
		
		private bool mouseDown=false;

		/// <summary>
		/// Passes selected mouse messages straight to the grid so header, filter bar and new-row
		/// interaction work at design time, instead of the designer treating them as selection and
		/// drag.
		/// </summary>
		protected override void WndProc(ref Message msg)
		{				
			switch (msg.Msg)
			{
				case WM_MOUSEMOVE:
					// Once a click was handed to the grid, the following moves go to it too, so
					// column drags and resizes follow the mouse.
					if (mouseDown)
					{
						DefWndProc (ref msg);
						return;
					}
					break;

                case WM_SETCURSOR:
					// Lets the grid choose the cursor, such as the resize cursor over column
					// borders.
					DefWndProc(ref msg);
					return;
					

				case WM_LBUTTONUP:
					if (mouseDown)
					{
						mouseDown=false;
						// If the document is locked, the grid change is not committed; a refresh
						// repaints the grid in its unchanged state.
						if (!Locked)
						{
							DefWndProc (ref msg);
							// A header drag or resize may have changed the layout, so it is marked
							// as changed for serialization.
							SetDirty();												
							return;
						}
                        ((Control)Control).Refresh();						
						return;
					}
					break;
				case WM_LBUTTONDOWN:
					try
					{
						// Hit testing uses the current cursor position rather than the message
						// coordinates.
						GridEX grid=(GridEX)Control;
						Point pt=grid.PointToClient(Cursor.Position);
						GridArea area=grid.HitTest(pt.X,pt.Y);
						switch (area)
						{
							case GridArea.ColumnHeader:
							case GridArea.FilterBar:
							case GridArea.NewRecordRow:
							case GridArea.NonClientAreaOfHeaderRow:
							{
								DefWndProc (ref msg);
								mouseDown=true;
								return;
							}
							case GridArea.InnerControl:
							{
								// Clicks on a hosted inner control go to the grid only when a
								// child actually lies under the point; otherwise the designer
								// handles selection.
								Control ctrl= Control.GetChildAtPoint (pt);
								if (ctrl!=null)
								{
									DefWndProc (ref msg);
									mouseDown=true;
									return;
								}
								break;
							}
						}
					}
					catch {}
					break;
			}
			base.WndProc (ref msg);
		}
		#endregion
	}
}
