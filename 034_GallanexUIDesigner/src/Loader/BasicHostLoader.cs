using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.IO;
using System.Windows.Forms;
using System.Xml;

namespace Gallanex.UI.Designer.Loader
{
    /// <summary>
    /// Loads a design surface from a form layout file and writes it back, in the layout format
    /// FormLayoutSync applies to the live forms: the file holds the &lt;Object&gt; elements alone
    /// (FormLayoutSync wraps them in &lt;DOCUMENT_ELEMENT&gt; when it reads them):
    /// &lt;Object type=".." name=".." children="Controls"&gt; with &lt;Property name=".."&gt;text&lt;/Property&gt;
    /// (the property's TypeConverter text, invariant culture) and the child &lt;Object&gt;s;
    /// components that are not controls follow the root.
    /// </summary>
    public class BasicHostLoader : BasicDesignerLoader
    {
        private readonly Type _rootType;
        private IDesignerLoaderHost _host;
        private bool _dirty;

        /// <summary>The layout file; null until the document is first saved.</summary>
        public string fileName;

        public BasicHostLoader(Type rootType)
        {
            _rootType = rootType;
        }

        public BasicHostLoader(string fileName) : this(fileName, null) { }

        public BasicHostLoader(string fileName, Type rootType)
        {
            this.fileName = fileName;
            _rootType = rootType;
        }

        protected override void PerformLoad(IDesignerSerializationManager serializationManager)
        {
            _host = LoaderHost;
            if (fileName != null && File.Exists(fileName))
            {
                XmlDocument doc = new XmlDocument();
                doc.LoadXml("<DOCUMENT_ELEMENT>" + File.ReadAllText(fileName) + "</DOCUMENT_ELEMENT>");
                XmlElement rootNode = (XmlElement)doc.DocumentElement.SelectSingleNode("Object");
                if (rootNode == null)
                    throw new InvalidDataException("No <Object> in " + fileName);
                ReadObject(rootNode, null);
                foreach (XmlNode n in rootNode.ParentNode.ChildNodes)
                    if (n != rootNode && n is XmlElement && n.LocalName == "Object")
                        ReadObject((XmlElement)n, null);
            }
            else
            {
                _host.CreateComponent(_rootType ?? typeof(Form));
            }
            _dirty = false;
            SetBaseComponentClassName(((IComponent)_host.RootComponent).Site.Name);
        }

        private Type FindType(string typeName)
        {
            ITypeResolutionService trs = (ITypeResolutionService)_host.GetService(typeof(ITypeResolutionService));
            Type t = trs != null ? trs.GetType(typeName) : null;
            if (t == null) t = Type.GetType(typeName);
            if (t == null)
            {
                foreach (System.Reflection.Assembly a in AppDomain.CurrentDomain.GetAssemblies())
                {
                    t = a.GetType(typeName);
                    if (t != null) break;
                }
            }
            if (t == null)
                throw new TypeLoadException("Type not found: " + typeName);
            return t;
        }

        private IComponent ReadObject(XmlElement node, Control parent)
        {
            Type type = FindType(node.GetAttribute("type"));
            string name = node.GetAttribute("name");
            IComponent component = string.IsNullOrEmpty(name)
                ? _host.CreateComponent(type)
                : _host.CreateComponent(type, name);
            PropertyDescriptorCollection props = TypeDescriptor.GetProperties(component);
            foreach (XmlNode child in node.ChildNodes)
            {
                XmlElement el = child as XmlElement;
                if (el == null) continue;
                if (el.LocalName == "Property")
                {
                    PropertyDescriptor pd = props[el.GetAttribute("name")];
                    if (pd == null || pd.IsReadOnly) continue;
                    object value = pd.Converter.ConvertFromInvariantString(el.InnerText);
                    pd.SetValue(component, value);
                }
                else if (el.LocalName == "Object")
                {
                    ReadObject(el, component as Control);
                }
            }
            Control ctl = component as Control;
            if (ctl != null && parent != null)
                parent.Controls.Add(ctl);
            return component;
        }

        protected override void PerformFlush(IDesignerSerializationManager serializationManager)
        {
            if (fileName == null) return;
            File.WriteAllText(fileName, GetLayoutXml());
            _dirty = false;
        }

        /// <summary>The layout XML of the document as it is now: its &lt;Object&gt; elements, as the file holds them.</summary>
        public string GetLayoutXml()
        {
            return BuildLayout().DocumentElement.InnerXml;
        }

        private XmlDocument BuildLayout()
        {
            XmlDocument doc = new XmlDocument();
            XmlElement layout = doc.CreateElement("DOCUMENT_ELEMENT");
            doc.AppendChild(layout);
            IComponent root = _host.RootComponent;
            layout.AppendChild(WriteObject(doc, root));
            foreach (IComponent comp in _host.Container.Components)
            {
                if (comp == root || comp is Control) continue;
                layout.AppendChild(WriteObject(doc, comp));
            }
            return doc;
        }

        private XmlElement WriteObject(XmlDocument doc, IComponent component)
        {
            XmlElement node = doc.CreateElement("Object");
            node.SetAttribute("type", component.GetType().AssemblyQualifiedName);
            if (component.Site != null)
                node.SetAttribute("name", component.Site.Name);
            foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(component))
            {
                if (pd.IsReadOnly || pd.Name == "Name" || !pd.ShouldSerializeValue(component)) continue;
                if (pd.SerializationVisibility == DesignerSerializationVisibility.Hidden) continue;
                if (!pd.Converter.CanConvertTo(typeof(string)) || !pd.Converter.CanConvertFrom(typeof(string))) continue;
                string text;
                try { text = pd.Converter.ConvertToInvariantString(pd.GetValue(component)); }
                catch (NotSupportedException) { continue; }
                XmlElement prop = doc.CreateElement("Property");
                prop.SetAttribute("name", pd.Name);
                prop.InnerText = text ?? "";
                node.AppendChild(prop);
            }
            Control ctl = component as Control;
            if (ctl != null)
            {
                node.SetAttribute("children", "Controls");
                foreach (Control child in ctl.Controls)
                    if (child.Site != null && child.Site.Container == _host.Container)
                        node.AppendChild(WriteObject(doc, child));
            }
            return node;
        }

        protected override void OnModifying()
        {
            base.OnModifying();
            _dirty = true;
        }

        /// <summary>Writes the layout; with <paramref name="forceFilePrompt"/> asks for a file when there is none yet.</summary>
        public bool Save(bool forceFilePrompt)
        {
            if (fileName == null && forceFilePrompt)
            {
                using (SaveFileDialog dlg = new SaveFileDialog())
                {
                    dlg.DefaultExt = "xml";
                    dlg.Filter = "Layout files|*.xml;*.dly|All files|*.*";
                    if (dlg.ShowDialog() != DialogResult.OK) return false;
                    fileName = dlg.FileName;
                }
            }
            if (fileName == null) return false;
            PerformFlush(null);
            return true;
        }

        /// <summary>Asks to save unsaved changes; false when the user cancels.</summary>
        public bool PromptDispose()
        {
            if (!_dirty) return true;
            DialogResult r = MessageBox.Show("Save changes to " + (fileName ?? "the layout") + "?", "Designer",
                MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
            if (r == DialogResult.Cancel) return false;
            if (r == DialogResult.Yes) return Save(true);
            return true;
        }

        /// <summary>Shows a copy of the designed form, built from the layout as it is now.</summary>
        public void Run()
        {
            Control root = _host.RootComponent as Control;
            if (root == null) return;
            Form preview = new Form();
            preview.Text = root.Text;
            preview.ClientSize = root.ClientSize;
            foreach (Control c in root.Controls)
                preview.Controls.Add(CloneControl(c));
            preview.Show();
        }

        private static Control CloneControl(Control source)
        {
            Control copy = (Control)Activator.CreateInstance(source.GetType());
            foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(source))
            {
                if (pd.IsReadOnly || pd.Name == "Parent" || pd.Name == "Site" || !pd.ShouldSerializeValue(source)) continue;
                try { pd.SetValue(copy, pd.GetValue(source)); } catch (Exception) { }
            }
            foreach (Control child in source.Controls)
                copy.Controls.Add(CloneControl(child));
            return copy;
        }
    }
}
