/*
 * Design-time designer for the ExplorerBar control. It adds verbs that open the groups designer
 * and the About box. It also filters mouse messages so that scroll bar clicks and group header
 * clicks work while the bar is being designed. Changes made through these paths are reported to
 * the change service through SetDirty, so the designer treats the control as modified.
 */
using System;
using System.Windows.Forms.Design;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel.Design;
using System.ComponentModel;
using Janus.Windows.ExplorerBar;

namespace Janus.Windows.ExplorerBar.Design
{
    public class ExplorerBarDesigner : ParentControlDesigner
    {
        public ExplorerBarDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }



        public override void Initialize(System.ComponentModel.IComponent component)
        {
            base.Initialize(component);
            // Drag and drop is enabled so child controls can be dropped onto the bar; the grid is
            // hidden.
            this.EnableDragDrop(true);
            this.DrawGrid = false;
        }


        public override DesignerVerbCollection Verbs
        {
            get
            {
                DesignerVerb[] verbs = new DesignerVerb[]
                    {
                        new DesignerVerb("ExplorerBar Designer", OnDefineGroups),
                        new DesignerVerb("About",OnAbout),
                    };
                return new DesignerVerbCollection(verbs);
            }
        }

        private void OnDefineGroups(object sender, EventArgs e)
        {
            try
            {
                // The form is marked modified only when the groups dialog returns OK; any
                // exception is shown in a message box instead of reaching the designer.
                DialogResult result = DesignHelper.ShowGroupsDesigner((ExplorerBar)this.Control);
                if (result == DialogResult.OK)
                {
                    SetDirty();
                }
            }
            catch (Exception er)
            {
                MessageBox.Show(er.ToString());
            }
        }
        /// <summary>
        /// Reports a change on the AlphaMode property with fixed Off to On values, whatever the
        /// property actually holds, so the change service treats the control as modified.
        /// </summary>
        private void SetDirty()
        {
            PropertyDescriptor prop = TypeDescriptor.GetProperties(this.Control)["AlphaMode"];
            IComponentChangeService srv = (IComponentChangeService)this.Control.Site.GetService(typeof(IComponentChangeService));
            if (srv != null)
            {
                srv.OnComponentChanged(this.Control, prop, AlphaMode.Off, AlphaMode.On);
            }
        }

        private void OnAbout(object sender, EventArgs e)
        {
            DesignHelper.ShowAboutBox((ExplorerBar)this.Control);
        }

        public override bool CanParent(Control control)
        {
            // Accepts ExplorerBarContainerControl only by its exact type; any other type,
            // including subclasses, is left to the base rule.
            if (control.GetType() == typeof(ExplorerBarContainerControl))
                return true;
            return base.CanParent(control);
        }
        private const int WM_MOUSEMOVE = 0x0200;
        private const int WM_LBUTTONDOWN = 0x0201;
        private const int WM_LBUTTONUP = 0x0202;
        /// <summary>
        /// Cursor.Position is in screen coordinates, so each branch converts it with PointToClient
        /// before hit-testing.
        /// </summary>
        protected override void WndProc(ref Message msg)
        {
            switch (msg.Msg)
            {
                case WM_LBUTTONDOWN:
                    {
                        ExplorerBar explorerBar = (ExplorerBar)Control;
                        Point mousePos = explorerBar.PointToClient(Cursor.Position);
                        Rectangle bounds = DesignHelper.GetScrollBarBounds(explorerBar);
                        // A press inside the scroll bar goes straight to the control's own
                        // handling, and the early return skips the designer's handling; a press
                        // elsewhere falls through to base.WndProc.
                        if (bounds.Contains(mousePos))
                        {
                            DefWndProc(ref msg);
                            return;
                        }
                    }
                    break;
                case WM_LBUTTONUP:
                    {
                        ExplorerBar explorerBar = (ExplorerBar)Control;
                        Point mousePos = Cursor.Position;
                        mousePos = explorerBar.PointToClient(mousePos);
                        Rectangle bounds = DesignHelper.GetScrollBarBounds(explorerBar);
                        // A release inside the scroll bar while it holds capture is passed to the
                        // control; a release outside only drops the capture. In both remaining
                        // cases the release still goes on to the group test below.
                        bool scrollCaptured = DesignHelper.ScrollBarCapture(explorerBar);
                        if (bounds.Contains(mousePos))
                        {
                            if (scrollCaptured)
                            {
                                DefWndProc(ref msg);
                                return;
                            }
                        }
                        if (!bounds.Contains(mousePos))
                        {
                            if (scrollCaptured)
                            {
                                DesignHelper.ReleaseScrollBarCapture(explorerBar);
                            }
                        }
                        // For example, releasing over an expandable group header that is expanded
                        // collapses it and marks the control dirty.
                        ExplorerBarGroup grp = explorerBar.GetGroupAt(mousePos);
                        if (grp != null && grp.Expandable)
                        {
                            grp.Expanded = !grp.Expanded;
                            SetDirty();
                        }
                    }
                    break;
                default:
                    base.WndProc(ref msg);
                    return;
            }
            base.WndProc(ref msg);
        }


    }
}
