// Stands in for Act.UI.Database.DefineFieldsDialog (outside code that can't be had): ACT!'s Define Fields dialog.
// It lists the fields of a record type (name and display name) and defines a new one through ActFramework.Fields
// (the caller locks the database first, as ACT! asks); a record type the stand-in keeps no table for lists none.
using System;
using System.Windows.Forms;
using Act.Framework;
using Act.Framework.Database;

namespace Act.UI.Database
{
    public class DefineFieldsDialog : Form
    {
        private readonly ActFramework framework;
        private readonly RecordType recordType;
        private readonly ListBox fields = new ListBox { Name = "lstFields", Left = 12, Top = 12, Width = 300, Height = 200 };
        private readonly TextBox newName = new TextBox { Name = "txtFieldName", Left = 12, Top = 222, Width = 150 };
        private readonly ComboBox newType = new ComboBox { Name = "cboFieldType", Left = 170, Top = 222, Width = 142, DropDownStyle = ComboBoxStyle.DropDownList };

        public DefineFieldsDialog(ActFramework framework, DefineFieldsDialogMode mode, RecordType recordType)
        {
            this.framework = framework;
            this.recordType = recordType;
            Text = "Define Fields";
            ClientSize = new System.Drawing.Size(324, 290);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            foreach (FieldDataType t in Enum.GetValues(typeof(FieldDataType))) newType.Items.Add(t);
            if (newType.Items.Count > 0) newType.SelectedIndex = 0;
            Button add = new Button { Name = "btnAdd", Text = "Add Field", Left = 12, Top = 252, Width = 90 };
            Button close = new Button { Name = "btnClose", Text = "Close", Left = 222, Top = 252, Width = 90, DialogResult = DialogResult.OK };
            add.Click += delegate { AddField(); };
            Controls.AddRange(new Control[] { fields, newName, newType, add, close });
            AcceptButton = close;
            ListFields();
        }

        private void ListFields()
        {
            fields.Items.Clear();
            string table;
            try { table = FieldDescriptorManager.TableOf(recordType); }
            catch (NotSupportedException) { return; }
            foreach (string column in FieldSchema.Columns(framework.Store, table))
            {
                System.Data.DataRow d = FieldSchema.Definition(framework.Store, table, column);
                string display = d == null ? null : d["DisplayName"] as string;
                fields.Items.Add(string.IsNullOrEmpty(display) || display == column ? column : column + " (" + display + ")");
            }
        }

        private void AddField()
        {
            if (newName.Text.Trim().Length == 0) return;
            try
            {
                framework.Fields.Save(new FieldDescriptor(newName.Text.Trim(), newName.Text.Trim(), recordType, (FieldDataType)newType.SelectedItem));
                newName.Clear();
                ListFields();
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }
}
