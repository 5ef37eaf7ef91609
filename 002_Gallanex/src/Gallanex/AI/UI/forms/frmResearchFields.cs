using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Act.Framework;
using Act.Framework.ComponentModel;
using Act.UI;
using static Gallanex.AI.Common.HelpersACTData;

namespace Gallanex.AI.UI.forms
{
    /// <summary>
    /// The settings window's picker of the fields the research shares for one table. No folder holds it:
    /// written from frmAbout, its caller, in its plainest working form: the table's fields with check boxes;
    /// SelectedFields is the comma-separated list of the ticked fields' column names (the form
    /// Data reads the FIELDS.SHARED preferences in).
    /// </summary>
    public class frmResearchFields : Form
    {
        private readonly List<DBFieldDescriptor> fields = new List<DBFieldDescriptor>();

        internal readonly CheckedListBox lstFields = new CheckedListBox();
        internal readonly Button btnOK = new Button();
        internal readonly Button btnCancel = new Button();

        public string SelectedFields { get; private set; }

        public frmResearchFields(ActApplication hostApplication, ActFramework hostFramework, string selectedFields, ACTTableName tableName)
        {
            SelectedFields = selectedFields ?? "";
            Text = "Shared fields";
            Width = 360; Height = 480;
            StartPosition = FormStartPosition.CenterParent;

            lstFields.Name = "lstFields"; lstFields.Dock = DockStyle.Fill; lstFields.CheckOnClick = true;
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
            btnCancel.Name = "btnCancel"; btnCancel.Text = "Cancel"; btnCancel.DialogResult = DialogResult.Cancel;
            btnOK.Name = "btnOK"; btnOK.Text = "OK"; btnOK.DialogResult = DialogResult.OK;
            buttons.Controls.Add(btnCancel);
            buttons.Controls.Add(btnOK);
            Controls.Add(lstFields);
            Controls.Add(buttons);
            AcceptButton = btnOK; CancelButton = btnCancel;

            var chosen = new HashSet<string>(SelectedFields.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries)
                .Select(s => s.Trim()), StringComparer.OrdinalIgnoreCase);
            foreach (DBFieldDescriptor field in FieldsOf(hostFramework, tableName).OrderBy(f => f.DisplayName))
            {
                fields.Add(field);
                lstFields.Items.Add(field.DisplayName, chosen.Contains(field.ColumnName));
            }
            btnOK.Click += (s, e) =>
                SelectedFields = string.Join(",", lstFields.CheckedIndices.Cast<int>().Select(i => fields[i].ColumnName));
        }

        private static DBFieldDescriptor[] FieldsOf(ActFramework framework, ACTTableName tableName)
        {
            switch (tableName)
            {
                case ACTTableName.TBL_COMPANY: return framework.Companies.GetFieldDescriptors();
                case ACTTableName.TBL_GROUP: return framework.Groups.GetFieldDescriptors();
                case ACTTableName.TBL_NOTE: return framework.Notes.GetFieldDescriptors();
                case ACTTableName.TBL_HISTORY: return framework.Histories.GetFieldDescriptors();
                case ACTTableName.TBL_ACTIVITY: return framework.Activities.GetFieldDescriptors();
                case ACTTableName.TBL_OPPORTUNITY: return framework.Opportunities.GetFieldDescriptors();
                default: return framework.Contacts.GetFieldDescriptors();
            }
        }
    }
}
