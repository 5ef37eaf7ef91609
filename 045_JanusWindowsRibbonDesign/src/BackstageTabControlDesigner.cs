using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Janus.Windows.Ribbon.Design
{
    /// <summary>
    /// Provides custom designer support for <see cref="BackstageTabControl"/> control.
    /// </summary>
    public class BackstageTabControlDesigner : ScrollableControlDesigner
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="BackstageTabControlDesigner"/> class.
        /// </summary>
        public BackstageTabControlDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        /// <summary>
        /// Gets a set of selection rules that indicate the movement capabilities of a component.
        /// </summary>
        /// <returns>A bitwise combination of the <see cref="T:System.Windows.Forms.Design.SelectionRules"/> values.</returns>
        public override SelectionRules SelectionRules
        {
            // Locked without Moveable or Sizeable: the tab control can be selected but cannot be
            // dragged or resized on the design surface.
            get { return SelectionRules.Visible | SelectionRules.Locked; }
        }

        /// <summary>
        /// Prepares the designer to analyze and design the specified component.
        /// </summary>
        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            this.DrawGrid = true;
        }

        /// <summary>
        /// Overridden. Enables a control designer to handle messages for the associated control.
        /// </summary>
        protected override void OnCreateHandle()
        {
            base.OnCreateHandle();
            // Set again after handle creation so the grid stays on when the handle is recreated,
            // not only after Initialize.
            this.DrawGrid = true;
        }
    }
}
