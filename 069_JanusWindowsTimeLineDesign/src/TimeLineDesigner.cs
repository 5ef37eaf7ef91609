/*
 * Design-time designer for the TimeLine control that attaches the assembly resolve handler when
 * constructed and offers three verbs: open the layout designer dialog, retrieve fields, and show
 * an about box. The designer and retrieve actions both end in SetDirty. SetDirty reports a
 * LayoutData change through IComponentChangeService, so the host treats the component as modified.
 */
using System;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using Janus.Windows.TimeLine;

namespace Janus.Windows.TimeLine.Design
{
    public class TimeLineDesigner : ControlDesigner
    {
        #region Constructors

        public TimeLineDesigner() : base()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        #endregion

        #region Public members

        public override DesignerVerbCollection Verbs
        {
            get
            {
                // A fresh collection with new verb objects is built on every read of the property.
                return new DesignerVerbCollection(new DesignerVerb[]
                    {	new DesignerVerb("TimeLine Designer...", new EventHandler(OnDesigner)),
                        new DesignerVerb("Retrieve Fields", new EventHandler(OnRetrieveFields)),
                        new DesignerVerb("About", new EventHandler(OnAbout))
                    });
            }
        }
        #endregion

        #region Private Methods

        private void OnAbout(object sender, EventArgs e)
        {
            DesignHelper.ShowAboutBox((TimeLine) Control);
        }
        private void OnRetrieveFields(object sender, EventArgs e)
        {
            if (Control is TimeLine )
            {
                TimeLine gp = (TimeLine) Control;
                // Only a non-empty field list triggers the prompt; answering No leaves the fields
                // unchanged and skips SetDirty.
                if (gp.Fields.Count > 0)
                {
                    if (MessageBox.Show("" +
                        "This operation will overwrite the fields you currently have. \n\r" +
                        "\n\r" +
                        "Do you want to continue?", "Janus TimeLine Control",
                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)

                        return;
                }
                gp.RetrieveFields();
                SetDirty();
            }
        }
        
        private void OnDesigner(object sender, EventArgs e)
        {
            try
            {
                // Only an OK result marks the component changed; any exception from the dialog is
                // shown as text instead of reaching the designer host.
                DialogResult dr = DesignHelper.ShowTimeLineDesigner((TimeLine) Control);
                if (dr == DialogResult.OK)
                {
                    SetDirty();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString());
            }
        }
        
        private void SetDirty()
        {
            if (Control != null)
            {
                // The descriptor is looked up on the designer rather than the control; if no
                // LayoutData property is found, the indexer gives null and the change is reported
                // without a member.
                PropertyDescriptor propDesc = TypeDescriptor.GetProperties(this)["LayoutData"];
                // Control.Site is used directly, so this relies on the control being sited on a
                // design surface.
                IComponentChangeService changeService = (IComponentChangeService)Control.Site.GetService(typeof(IComponentChangeService));

                if (changeService != null)
                {
                    // The old value is passed as null and the new value is the control's current
                    // LayoutData.
                    changeService.OnComponentChanged(Control, propDesc, null, ((TimeLine)Control).LayoutData);
                }
            }
        }

        #endregion
    }
}
