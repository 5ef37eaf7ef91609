// Stands in for DevExpress.Utils.Design.EditorContextHelper (outside code that can't be had): opens the editor of a component property
namespace DevExpress.Utils.Design
{
    public static class EditorContextHelper
    {
        /// <summary>Shows the property of the component in a property grid, to edit it; returns the value after.</summary>
        public static object EditValue(System.ComponentModel.Design.IDesigner designer, object component, string propertyName)
        {
            System.ComponentModel.PropertyDescriptor property = System.ComponentModel.TypeDescriptor.GetProperties(component)[propertyName];
            if (property == null) return null;
            using (var form = new System.Windows.Forms.Form { Text = propertyName, Width = 420, Height = 420, StartPosition = System.Windows.Forms.FormStartPosition.CenterParent })
            {
                form.Controls.Add(new System.Windows.Forms.PropertyGrid { Dock = System.Windows.Forms.DockStyle.Fill, SelectedObject = property.GetValue(component) });
                form.ShowDialog();
            }
            return property.GetValue(component);
        }
    }
}
