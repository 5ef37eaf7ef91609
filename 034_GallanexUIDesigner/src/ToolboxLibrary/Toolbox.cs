using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.IO;
using System.Windows.Forms;

namespace ToolboxLibrary
{
    /// <summary>
    /// The designer's toolbox service: tool items by category, shown in a list; the selected item
    /// is what the design surface creates on the next click/drag.
    /// </summary>
    public class Toolbox : UserControl, IToolboxService
    {
        private readonly ListBox _list = new ListBox();
        private readonly Dictionary<string, List<ToolboxItem>> _items = new Dictionary<string, List<ToolboxItem>>();
        private readonly Dictionary<string, ToolboxItemCreatorCallback> _creators = new Dictionary<string, ToolboxItemCreatorCallback>();
        private string _selectedCategory;
        private string _filePath;
        private ToolboxItem _selected;
        private const string DefaultCategory = "General";

        public Toolbox()
        {
            _list.Dock = DockStyle.Fill;
            _list.SelectedIndexChanged += (s, e) => _selected = _list.SelectedItem as ToolboxItem;
            _list.MouseDown += OnListMouseDown;
            Controls.Add(_list);
        }

        /// <summary>The designer host the selected tool is created in when it is double-clicked.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public IDesignerHost DesignerHost { get; set; }

        /// <summary>A text file of tool types (assembly-qualified names, one a line); setting it loads them.</summary>
        public string FilePath
        {
            get { return _filePath; }
            set
            {
                _filePath = value;
                if (string.IsNullOrEmpty(value) || !File.Exists(value)) return;
                foreach (string line in File.ReadAllLines(value))
                {
                    string typeName = line.Trim();
                    if (typeName.Length == 0) continue;
                    Type t = Type.GetType(typeName, true);
                    AddToolboxItem(new ToolboxItem(t));
                }
            }
        }

        public string SelectedCategory
        {
            get { return _selectedCategory; }
            set
            {
                _selectedCategory = value;
                ShowCategory();
            }
        }

        public CategoryNameCollection CategoryNames
        {
            get { return new CategoryNameCollection(new List<string>(_items.Keys).ToArray()); }
        }

        private List<ToolboxItem> ItemsOf(string category)
        {
            string key = category ?? DefaultCategory;
            List<ToolboxItem> list;
            if (!_items.TryGetValue(key, out list))
            {
                list = new List<ToolboxItem>();
                _items[key] = list;
            }
            return list;
        }

        private void ShowCategory()
        {
            _list.Items.Clear();
            List<ToolboxItem> list;
            if (_items.TryGetValue(_selectedCategory ?? DefaultCategory, out list))
                foreach (ToolboxItem item in list)
                    _list.Items.Add(item);
        }

        private void OnListMouseDown(object sender, MouseEventArgs e)
        {
            if (e.Clicks == 2 && _selected != null && DesignerHost != null)
            {
                IComponent[] created = _selected.CreateComponents(DesignerHost);
                Control root = DesignerHost.RootComponent as Control;
                if (root != null)
                    foreach (IComponent c in created)
                        if (c is Control && ((Control)c).Parent == null)
                            root.Controls.Add((Control)c);
                SelectedToolboxItemUsed();
            }
        }

        public void AddCreator(ToolboxItemCreatorCallback creator, string format) { _creators[format] = creator; }
        public void AddCreator(ToolboxItemCreatorCallback creator, string format, IDesignerHost host) { _creators[format] = creator; }
        public void RemoveCreator(string format) { _creators.Remove(format); }
        public void RemoveCreator(string format, IDesignerHost host) { _creators.Remove(format); }

        public void AddLinkedToolboxItem(ToolboxItem toolboxItem, IDesignerHost host) { AddToolboxItem(toolboxItem); }
        public void AddLinkedToolboxItem(ToolboxItem toolboxItem, string category, IDesignerHost host) { AddToolboxItem(toolboxItem, category); }

        public void AddToolboxItem(ToolboxItem toolboxItem) { AddToolboxItem(toolboxItem, _selectedCategory); }

        public void AddToolboxItem(ToolboxItem toolboxItem, string category)
        {
            ItemsOf(category).Add(toolboxItem);
            if ((category ?? DefaultCategory) == (_selectedCategory ?? DefaultCategory))
                _list.Items.Add(toolboxItem);
        }

        public void RemoveToolboxItem(ToolboxItem toolboxItem)
        {
            foreach (List<ToolboxItem> list in _items.Values) list.Remove(toolboxItem);
            _list.Items.Remove(toolboxItem);
        }

        public void RemoveToolboxItem(ToolboxItem toolboxItem, string category)
        {
            ItemsOf(category).Remove(toolboxItem);
            _list.Items.Remove(toolboxItem);
        }

        public ToolboxItem DeserializeToolboxItem(object serializedObject) { return DeserializeToolboxItem(serializedObject, null); }

        public ToolboxItem DeserializeToolboxItem(object serializedObject, IDesignerHost host)
        {
            IDataObject data = serializedObject as IDataObject;
            if (data == null) return null;
            ToolboxItem item = data.GetData(typeof(ToolboxItem)) as ToolboxItem;
            if (item != null) return item;
            foreach (KeyValuePair<string, ToolboxItemCreatorCallback> c in _creators)
                if (data.GetDataPresent(c.Key))
                    return c.Value(serializedObject, c.Key);
            return null;
        }

        public object SerializeToolboxItem(ToolboxItem toolboxItem) { return new DataObject(toolboxItem); }

        public bool IsToolboxItem(object serializedObject) { return DeserializeToolboxItem(serializedObject) != null; }
        public bool IsToolboxItem(object serializedObject, IDesignerHost host) { return DeserializeToolboxItem(serializedObject, host) != null; }
        public bool IsSupported(object serializedObject, IDesignerHost host) { return IsToolboxItem(serializedObject, host); }
        public bool IsSupported(object serializedObject, ICollection filterAttributes) { return IsToolboxItem(serializedObject); }

        public ToolboxItem GetSelectedToolboxItem() { return _selected; }
        public ToolboxItem GetSelectedToolboxItem(IDesignerHost host) { return _selected; }

        public bool SetCursor()
        {
            if (_selected == null) return false;
            Cursor.Current = Cursors.Cross;
            return true;
        }

        public void SetSelectedToolboxItem(ToolboxItem toolboxItem)
        {
            _selected = toolboxItem;
            _list.SelectedItem = toolboxItem;
        }

        public void SelectedToolboxItemUsed()
        {
            _selected = null;
            _list.ClearSelected();
        }

        public ToolboxItemCollection GetToolboxItems() { return GetToolboxItems(null, null); }
        public ToolboxItemCollection GetToolboxItems(IDesignerHost host) { return GetToolboxItems(null, host); }
        public ToolboxItemCollection GetToolboxItems(string category) { return GetToolboxItems(category, null); }

        public ToolboxItemCollection GetToolboxItems(string category, IDesignerHost host)
        {
            List<ToolboxItem> all = new List<ToolboxItem>();
            if (category == null)
                foreach (List<ToolboxItem> list in _items.Values) all.AddRange(list);
            else
                all.AddRange(ItemsOf(category));
            return new ToolboxItemCollection(all.ToArray());
        }

        public new void Refresh()
        {
            ShowCategory();
            base.Refresh();
        }
    }
}
