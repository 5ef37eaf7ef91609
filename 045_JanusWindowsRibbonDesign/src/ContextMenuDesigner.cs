/*
 * Gives a RibbonContextMenu its design-time behavior. Initialize subscribes to selection, host
 * activation and the menu's Closed event, and Dispose removes those handlers. When the menu alone
 * is selected, a design bar is docked at the top of the root control and the menu opens just below
 * it. Selecting anything other than the menu or one of its child menu components disposes the bar,
 * as does closing the menu. Host deactivation and activation hide and show the child menus, and
 * SetDirty raises change notifications so the Properties window refreshes.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    /// <summary>
    /// Implements design time behavior for the <see cref="RibbonContextMenu" /> control.
    /// </summary>
    internal class ContextMenuDesigner :  ComponentDesigner
    {
        /// <summary>
        /// Cached in Initialize and read on every selection change, so it must be set before any
        /// handler runs.
        /// </summary>
        private ISelectionService selectionService;
        private IDesignerHost designerHost;
        /// <summary>
        /// Null whenever no bar exists, and AddDesignBar and RemoveDesignBar test it.
        /// </summary>
        private ContextMenuDesignBar designBar;

        #region Constructor

        public ContextMenuDesigner()
            : base()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        #endregion Constructor

        #region Properties

        internal RibbonContextMenu ContextMenu
        {
            get { return (this.Component as RibbonContextMenu); }
        }

        /// <summary>
        /// Null when there is no host or the root component is not a Control; AddDesignBar then
        /// builds the bar but never shows it.
        /// </summary>
        internal Control ParentControl
        {
            get
            {
                if (designerHost != null)
                {
                    if (designerHost.RootComponent as Control != null)
                        return (designerHost.RootComponent as Control);
                }
                return null;
            }
        }

        #endregion

        #region Overriden Methods

        /// <summary>
        /// Hides the child menus and detaches Closed before the bar is disposed, then drops the
        /// service handlers before the base class releases the component.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (ContextMenu != null)
            {
                DesignHelper.HideChildMenu(ContextMenu);
                this.ContextMenu.Closed -= ContextMenu_Closed;
            }
          
            RemoveDesignBar();

            if (selectionService != null)
                selectionService.SelectionChanged -= SelectionService_SelectionChanged;

            if (designerHost != null)
            {
                designerHost.Activated -= OnDesignerHost_Activated;
                designerHost.Deactivated -= OnDesignerHost_Deactivated;
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// The handlers are attached after base.Initialize, which sets Component, so the
        /// ContextMenu cast has a value to work on.
        /// </summary>
        public override void Initialize(IComponent component)
        {
            base.Initialize(component);

            selectionService = (ISelectionService)GetService(typeof(ISelectionService));
            this.designerHost = (IDesignerHost)this.GetService(typeof(IDesignerHost));

            selectionService.SelectionChanged += this.SelectionService_SelectionChanged;
            designerHost.Activated += OnDesignerHost_Activated;
            designerHost.Deactivated += OnDesignerHost_Deactivated;

            if (ContextMenu != null)
            {
                this.ContextMenu.Closed += this.ContextMenu_Closed;
                // Links the menu back to this designer through DesignHelper.
                DesignHelper.SetDesigner(ContextMenu, this);
            }
        }

        #endregion

        #region Private Methods

        private void ContextMenu_Closed(object sender, EventArgs e)
        {
            RemoveDesignBar();
        }

        private void OnDesignerHost_Deactivated(object sender, EventArgs e)
        {
            DesignHelper.HideChildMenu(ContextMenu);
        }

        private void OnDesignerHost_Activated(object sender, EventArgs e)
        {
            DesignHelper.ShowChildMenu(ContextMenu);
        }

        /// <summary>
        /// Shows the bar only when the menu is the sole, primary selection. If a child menu
        /// component is selected, DesignHelper reports true and the bar stays. Any other selection,
        /// such as the menu plus one other control (count 2) that DesignHelper does not accept,
        /// removes it.
        /// </summary>
        private void SelectionService_SelectionChanged(object sender, EventArgs e)
        {
            if (ContextMenu != null)
            {
                if (selectionService.PrimarySelection == Component && selectionService.SelectionCount == 1)
                {
                    AddDesignBar();
                    return;
                }
                else if (DesignHelper.ProcessChildMenuComponentSelected(ContextMenu, selectionService))
                    return;
            }
            RemoveDesignBar();
        }

        private void AddDesignBar()
        {
            // Creates the bar only once, so repeated selections of the menu do not stack bars.
            if (designBar == null)
            {
                // The bar takes the menu's site name and its visual style and color settings.
                designBar = new ContextMenuDesignBar(ContextMenu.Site.Name, ContextMenu.VisualStyle, ContextMenu.Office2007ColorScheme, ContextMenu.Office2007CustomColor);
                // The bar is as tall as a small menu item, and that height also sets where the
                // menu opens.
                designBar.Height = DesignHelper.GetSmallItemHeight(ContextMenu);

                //check for   menu bar availability
                if (ParentControl != null)
                {
                    //Show designer bar                
                    ParentControl.Controls.Add(designBar);
                    // Index 0 puts the bar at the front of the parent's z-order.
                    ParentControl.Controls.SetChildIndex(designBar, 0);
                    designBar.Dock = DockStyle.Top;
                    // Opens the menu 5 pixels in from the bar's left edge and at y equal to the
                    // bar's height, just below the bar.
                    ContextMenu.Show(designBar, new Point(5, designBar.Height));
                }
            }
        }

        /// <summary>
        /// Setting the field back to null lets the next AddDesignBar call build a fresh bar.
        /// </summary>
        private void RemoveDesignBar()
        {
            if (designBar != null)
            {
                designBar.Dispose();
                designBar = null;
            }
        }

        /// <summary>
        /// Informs the Design Environment an object has changed.
        /// </summary>
        /// <param name="component">Component that has been modified</param>
        /// <param name="propertyName">Name of the changed property</param>
        internal void SetDirty(Component component, string propertyName)
        {
            // IComponentChanging/IComponentChanged recognized by the Properties window to reload
            IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
            // The property descriptor is looked up by name and is null for an unknown name, which
            // raises the notification for the component as a whole. Changing is always raised
            // before Changed, and both pass null old and new values.
            if (changeService != null)
            {
                changeService.OnComponentChanging(component, TypeDescriptor.GetProperties(component)[propertyName]);
                changeService.OnComponentChanged(component, TypeDescriptor.GetProperties(component)[propertyName], null, null);
            }
        }

        #endregion

        /// <summary>
        /// Public route to the internal SetDirty.
        /// </summary>
        public void RibbonDesigner_SetDirty(Component component, string propertyName)
        {
            SetDirty(component, propertyName);
        }
    }
}
