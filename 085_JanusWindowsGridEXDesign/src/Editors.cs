/*
 * Drop-down editors that pick a column of a grid table or a data member name. Each EditValue works
 * out from the edited instance's type, and sometimes the property name, which table to read and
 * which options apply. It fills a borderless ListBox, opens it with DropDownControl and maps the
 * selected row back to a value. The edit service is kept in a field so the mouse-up handler can
 * close the drop-down after a click. ColumnEditor also keeps includeChildFields between EditValue
 * and the recursive list building.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using Janus.Windows.GridEX;
using Janus.Windows.GridEX.EditControls;
using Janus.Windows.Common;

namespace Janus.Windows.GridEX.Design
{
    /// <summary>
    /// Drop-down editor whose values are GridEXColumn objects taken from the table the edited
    /// instance belongs to.
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class ColumnEditor : UITypeEditor
    {
        IWindowsFormsEditorService edSvc = null;
        /// <summary>
        /// This flag is set only on the group path and is reset at the start of each edit.
        /// </summary>
        bool includeChildFields = false;

        public ColumnEditor()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        /// <summary>
        /// Adds rows depth-first, indenting column text 4 spaces per level and a child table's
        /// header 2 spaces less. The header's value is null. At level 1 a table "Orders" gives "
        /// ChildTable[Orders]" followed by "    [0] - 'Id'". The top call passes includeTable false
        /// at level 0, where the header's padding count would be negative.
        /// </summary>
        void AddColumnsToList(ArrayList list, GridEXTable table, bool includeTable, int level)
        {
            string s = new string(' ', level * 4);

            if (includeTable)
            {
                list.Add(new GridEXValueListItem(null, new string(' ', level * 4 - 2) + "ChildTable[" + table.Key + "]"));
            }

            foreach (GridEXColumn column in table.Columns)
            {
                list.Add(new GridEXValueListItem(column, s + "[" + column.Index + "] - '" + column.Key + "'"));
            }
            if (this.includeChildFields)
            {
                foreach (GridEXTable childTable in table.ChildTables)
                {
                    AddColumnsToList(list, childTable, true, level + 1);
                }
            }
        }

        /// <summary>
        /// The current column is preselected. When it is not listed and nulls are allowed,
        /// "(none)" is selected instead.
        /// </summary>
        void SetEditorProps(GridEXTable table, GridEXColumn columnValue, ListBox editor, bool allowNulls)
        {
            int selIndex = -1;
            editor.DisplayMember = "Text";

            ArrayList items = new ArrayList();
            if (allowNulls)
            {
                items.Add(new GridEXValueListItem(null, "(none)"));
            }

            if (table != null)
            {
                this.AddColumnsToList(items, table, false, 0);
                for (int i = 0; i < items.Count; i++)
                {
                    // The match is by object identity, and a later match overrides an earlier one.
                    if (columnValue != null && ((GridEXValueListItem)items[i]).Value == (object)columnValue)
                        selIndex = i;
                }
                // When the table is null the data source is never set. The list then stays empty,
                // even of "(none)". The list box has no parent yet: its own binding context fills
                // it now, so that the current column can be selected before the drop-down opens.
                editor.BindingContext = new BindingContext();
                editor.DataSource = items;
            }

            if (selIndex == -1)
            {
                if (allowNulls && editor.Items.Count > 0)
                {
                    // This selects "(none)", which is the first row.
                    editor.SelectedIndex = 0;
                }
            }
            else
            {
                editor.SelectedIndex = selIndex;
            }
            editor.BorderStyle = BorderStyle.None;
        }

        /// <summary>
        /// The instance's type decides the table and whether nulls are allowed: a grid uses its
        /// root table with nulls; a format condition uses its table, with nulls only for
        /// TargetColumn; a group may also list child tables; a sort key and self-referencing
        /// settings use their table; a group header total uses its design-mode table with nulls.
        /// Any other instance returns the value without opening a list.
        /// </summary>
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
                if (this.edSvc != null)
                {
                    bool allowNulls = false;
                    this.includeChildFields = false;
                    GridEXTable table = null;
                    if (context.Instance is GridEX)
                    {
                        allowNulls = true;
                        table = ((GridEX)context.Instance).RootTable;
                    }
                    else if (context.Instance is GridEXFormatCondition)
                    {
                        if (context.PropertyDescriptor.Name == "TargetColumn")
                            allowNulls = true;
                        table = ((GridEXFormatCondition)context.Instance).Table;
                    }
                    else if (context.Instance is GridEXGroup)
                    {
                        table = DesignHelper.GetDesignModeTable(context.Instance);
                        // Child-table columns are offered when the table allows child groups
                        // explicitly, or when it inherits the setting while the grid itself
                        // allows them.
                        if (table.AllowChildTableGroups == InheritableBoolean.Default &&
                            table.GridEX.AllowChildTableGroups == true)
                        {
                            this.includeChildFields = true;
                        }
                        else if (table.AllowChildTableGroups == InheritableBoolean.True)
                        {
                            this.includeChildFields = true;
                        }
                    }
                    else if (context.Instance is GridEXSortKey)
                    {
                        table = ((GridEXSortKey)context.Instance).Table;
                    }
                    else if (context.Instance is GridEXGroupHeaderTotal)
                    {
                        allowNulls = true;
                        table = DesignHelper.GetDesignModeTable(context.Instance);
                    }
                    else if (context.Instance is GridEXSelfReferencingSettings)
                    {
                        table = ((GridEXSelfReferencingSettings)context.Instance).Table;
                    }
                    else
                    {
                        return value;
                    }

                    ListBox editor = new ListBox();
                    editor.MouseUp += new MouseEventHandler(listBox_MouseUp);
                    SetEditorProps(table, (GridEXColumn)value, editor, allowNulls);
                    this.edSvc.DropDownControl(editor);
                    // A header row or "(none)" also returns a null value, so either one clears the
                    // property where nulls are allowed.
                    if (editor.SelectedIndex == -1)
                    {
                        value = null;
                    }
                    else if (allowNulls || ((GridEXValueListItem)editor.SelectedItem).Value != null)
                    {
                        value = ((GridEXValueListItem)editor.SelectedItem).Value;
                    }
                    // The list is disposed only after the selected value has been read from it.
                    editor.Dispose();
                }

            }
            return value;
        }

        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                return UITypeEditorEditStyle.DropDown;
            }

            return base.GetEditStyle(context);
        }

        private void listBox_MouseUp(object sender, MouseEventArgs e)
        {
            if (this.edSvc != null)
            {
                this.edSvc.CloseDropDown();
            }
        }
    }


    /// <summary>
    /// Drop-down editor that picks a field or child-list name as a string. "(none)" is always the
    /// last row and returns an empty string.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class DataMemberEditor : UITypeEditor
    {
        IWindowsFormsEditorService edSvc = null;

        public DataMemberEditor()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        /// <summary>
        /// Names come from DesignHelper.GetTableAvailableFields and match the current value
        /// case-insensitively. With three fields, "name" selects "Name" at position 1, while an
        /// unmatched value selects "(none)" at position 3. A null table lists only "(none)".
        /// </summary>
        void SetEditorProps(GridEXTable table, string value, ListBox editor, bool retrieveFields, bool includeChildLists)
        {
            int selIndex = -1;
            if (table != null)
            {
                PropertyDescriptor[] props = DesignHelper.GetTableAvailableFields(table, retrieveFields, includeChildLists);
                if (props != null)
                {
                    foreach (PropertyDescriptor p in props)
                    {
                        editor.Items.Add(p.Name);
                        if (String.Compare(value, p.Name, true) == 0)
                        {
                            selIndex = editor.Items.Count - 1;
                        }
                    }
                }
            }

            editor.Items.Add("(none)");
            if (selIndex == -1)
            {
                editor.SelectedIndex = editor.Items.Count - 1;
            }
            else
            {
                editor.SelectedIndex = selIndex;
            }
            editor.BorderStyle = BorderStyle.None;
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
                if (this.edSvc != null)
                {
                    ListBox editor = new ListBox();
                    editor.MouseUp += new MouseEventHandler(listBox_MouseUp);
                    GridEXTable table = null;
                    bool retrieveFields = true;
                    bool includeChildLists = false;
                    // A multi-valued column, the ChildListMember property of self-referencing
                    // settings, and a table's DataMember property list child lists instead of
                    // fields. For a table's DataMember the parent table's lists are read. Every
                    // other case lists fields.
                    if (context.Instance is GridEXColumn)
                    {
                        GridEXColumn col = (GridEXColumn)context.Instance;
                        table = col.Table;
                        if (col.MultipleValues)
                        {
                            includeChildLists = true;
                            retrieveFields = false;
                        }
                    }
                    else if (context.Instance is GridEXSelfReferencingSettings)
                    {
                        table = ((GridEXSelfReferencingSettings)context.Instance).Table;
                        if (String.Compare(context.PropertyDescriptor.Name, "ChildListMember", true) == 0)
                        {
                            retrieveFields = false;
                            includeChildLists = true;
                        }
                    }
                    else if (context.Instance is GridEXTable)
                    {
                        table = (GridEXTable)context.Instance;
                        if (context.PropertyDescriptor.Name == "DataMember")
                        {
                            retrieveFields = false;
                            includeChildLists = true;

                            table = table.ParentTable;
                        }
                    }
                    else if (context.Instance is GridEXDropDown)
                    {
                        table = ((GridEX)context.Instance).RootTable;
                    }

                    SetEditorProps(table, (string)value, editor, retrieveFields, includeChildLists);
                    this.edSvc.DropDownControl(editor);
                    // The last row is always "(none)", so it maps to an empty string. Any other
                    // row returns its name.
                    if (editor.SelectedIndex == editor.Items.Count - 1)
                    {
                        value = "";
                    }
                    else
                    {
                        value = editor.SelectedItem;
                    }
                    editor.Dispose();
                }
            }

            return value;
        }

        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                return UITypeEditorEditStyle.DropDown;
            }

            return base.GetEditStyle(context);
        }

        private void listBox_MouseUp(object sender, MouseEventArgs e)
        {
            if (this.edSvc != null)
            {
                this.edSvc.CloseDropDown();
            }
        }
    }
}
