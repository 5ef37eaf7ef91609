/*
 * Ties an OfficeFormAdorner to the designed form. Initialize fills in the adorner's Form from the
 * root component when the root is a Form and no Form is set yet. It also hooks the host's
 * LoadComplete, which Dispose unhooks, so that DesignHelper runs on the adorner once loading ends.
 */
using System;
using Janus.Windows.Ribbon;
using System.ComponentModel.Design;
using System.Windows.Forms;

namespace Janus.Windows.Ribbon.Design
{
    public class OfficeFormAdornerDesigner : ComponentDesigner
    {
        OfficeFormAdorner formAdorner;
        IDesignerHost designerHost;


        public OfficeFormAdornerDesigner()
            : base()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override void Initialize(System.ComponentModel.IComponent component)
        {
            base.Initialize(component);
            designerHost = (IDesignerHost)this.GetService(typeof(IDesignerHost));

            // Without a host, nothing is hooked and formAdorner stays null.
            if (this.designerHost != null)
            {
                this.designerHost.LoadComplete += new EventHandler(designerHost_LoadComplete);
                formAdorner = (OfficeFormAdorner)this.Component;

                // An adorner that already has a Form keeps it.
                if (formAdorner.Form == null && this.designerHost.RootComponent as Form != null)
                    formAdorner.Form = (Form)this.designerHost.RootComponent;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (designerHost != null)
                designerHost.LoadComplete -= new EventHandler(designerHost_LoadComplete);
            base.Dispose(disposing);
        }

        private void designerHost_LoadComplete(object sender, EventArgs e)
        {
            // Runs after the whole design surface has loaded, not when the component is first
            // initialized.
            DesignHelper.PerformFormSubclassVisibleChanged(formAdorner);        
        }
    }
}
