/*
 * Gives FilterEditor a design-time verb that opens DesignHelper's built-in text dialog. When the
 * dialog returns OK, it raises change notifications for BuiltInTextsData so the designer host
 * records the edit.
 */
using System;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;

namespace Janus.Windows.FilterEditor.Design
{
    public class FilterEditorDesigner : ControlDesigner
    {
        /// <summary>
        /// The resolver is attached before designer work can trigger loads of the referenced
        /// libraries.
        /// </summary>
        public FilterEditorDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override DesignerVerbCollection Verbs
        {
            get
            {
                // A new verb collection is built on each read.
                var verbs = new[] { new DesignerVerb("Define built-in texts...", OnCustomizeBuiltInText) };
                return new DesignerVerbCollection(verbs);
            }
        }

        private void OnCustomizeBuiltInText(object sender, EventArgs e)
        {
            var dr = DesignHelper.CustomizeBuiltInTexts((FilterEditor)Control);
            if (dr == System.Windows.Forms.DialogResult.OK)
            {
                this.SetDirty();
            }
        }

        private void SetDirty()
        {
            FilterEditor _FilterEditor = Control as FilterEditor;
            var descriptor = System.ComponentModel.TypeDescriptor.GetProperties(_FilterEditor)["BuiltInTextsData"];
            // Changing must precede Changed, and both use the BuiltInTextsData descriptor with ""
            // passed as the old value.
            this.RaiseComponentChanging(descriptor);
            this.RaiseComponentChanged(descriptor, "", _FilterEditor.BuiltInTextsData);
        }
    }
}
