using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Gallanex.UI.Designer.Components;

namespace Gallanex.UI.Designer
{
    /// <summary>
    /// The designer's options dialog (no folder holds it; DesignerShell's Tools/Options opens it for the
    /// selected control's type): it lists the type's browsable properties and checks those named in the
    /// "SelectedProperties" preference, the ";Name;Name;" list that the property grid (FilteredControl)
    /// and FormLayoutSync read. OK writes the list back, keeping the names of other types' properties.
    /// </summary>
    public class frmOptions : Form
    {
        private readonly Type _controlType;
        private readonly PreferencesDataSet _preferences;
        private readonly CheckedListBox lstProperties = new CheckedListBox();
        private readonly Label lblType = new Label();
        private readonly Button btnOK = new Button();
        private readonly Button btnCancel = new Button();

        public frmOptions(Type controlType, PreferencesDataSet preferences)
        {
            _controlType = controlType;
            _preferences = preferences;

            Text = "Options";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MaximizeBox = false;
            MinimizeBox = false;
            ClientSize = new Size(360, 420);

            lblType.SetBounds(12, 9, 336, 20);
            lblType.Text = "Properties shown for " + controlType.Name + ":";
            lstProperties.SetBounds(12, 32, 336, 340);
            lstProperties.CheckOnClick = true;
            lstProperties.Sorted = true;
            btnOK.SetBounds(192, 384, 75, 25);
            btnOK.Text = "OK";
            btnOK.Click += btnOK_Click;
            btnCancel.SetBounds(273, 384, 75, 25);
            btnCancel.Text = "Cancel";
            btnCancel.DialogResult = DialogResult.Cancel;
            AcceptButton = btnOK;
            CancelButton = btnCancel;
            Controls.AddRange(new Control[] { lblType, lstProperties, btnOK, btnCancel });

            string selected = SelectedProperties();
            foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(controlType))
            {
                if (!pd.IsBrowsable || lstProperties.Items.Contains(pd.Name)) continue;
                lstProperties.Items.Add(pd.Name, selected.Contains(";" + pd.Name + ";"));
            }
        }

        /// <summary>The names checked in the list.</summary>
        public IList<string> CheckedProperties
        {
            get
            {
                List<string> names = new List<string>();
                foreach (object item in lstProperties.CheckedItems) names.Add(item.ToString());
                return names;
            }
        }

        private string SelectedProperties()
        {
            string selected = _preferences == null ? null : _preferences.GetValue("SelectedProperties");
            if (string.IsNullOrEmpty(selected)) return ";";
            return selected.EndsWith(";") ? selected : selected + ";";
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            // Names of this type's properties are taken out of the list and the checked ones put back;
            // names that belong to other control types stay as they are.
            List<string> kept = new List<string>();
            foreach (string name in SelectedProperties().Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
                if (!lstProperties.Items.Contains(name) && !kept.Contains(name)) kept.Add(name);
            kept.AddRange(CheckedProperties);
            if (_preferences != null)
                _preferences.SetValue("SelectedProperties", ";" + string.Join(";", kept.ToArray()) + ";");
            DialogResult = DialogResult.OK;
            Close();
        }
    }
}
