/*
 * Gives the Gallery component a "New Gallery Item" designer verb. The verb raises a change
 * notification, adds a new GalleryItem to the gallery's GalleryItems collection, and, once the
 * item has a site, sets its text to the site name.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    /// <summary>
    /// Class designer for GalleryDesigner
    /// </summary>
    public class GalleryDesigner : CommandDesigner
    {
        public GalleryDesigner()
            : base()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        /// <summary>
        /// Appends the gallery verb to whatever verbs CommandDesigner already supplies.
        /// </summary>
        public override DesignerVerbCollection Verbs
        {
            get
            {
                DesignerVerbCollection verbs = base.Verbs;
                verbs.Add(new DesignerVerb("New Gallery Item", OnNewItem));
                return verbs;
            }
        }

        public Gallery Gallery
        {
            get
            {
                return (Component as Gallery);
            }
        }

        /// <summary>
        /// The change notification comes before the add.
        /// </summary>
        private void OnNewItem(object sender, EventArgs e)
        {
            // Inform designer of change
            SetDirty();

            GalleryItem newButton = new GalleryItem();
            this.Gallery.GalleryItems.Add(newButton);
            // The site exists only if adding the item placed it in a container; otherwise the
            // item's text is left as it is.
            if (newButton.Site != null)
            {
                newButton.Text = newButton.Site.Name;
            }
        }

        /// <summary>
        /// Raises Changing then Changed for the Enabled property descriptor looked up on this
        /// object, with null old and new values, and does nothing when the change service is
        /// missing.
        /// </summary>
        private void SetDirty()
        {
            // IComponentChanging/IComponentChanged recognized by the Properties window to reload
            IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
            if (changeService != null)
            {
                changeService.OnComponentChanging(this, TypeDescriptor.GetProperties(this)["Enabled"]);
                changeService.OnComponentChanged(this, TypeDescriptor.GetProperties(this)["Enabled"], null, null);
            }
        }
    }
}
