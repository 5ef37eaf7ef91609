using System;
using System.CodeDom;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Data;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Act.Framework;
using Act.Framework.CustomEntities;
using Gallanex.UI.Designer.Host;
using Gallanex.UI.Designer.Loader;

namespace Gallanex.UI.Designer
{
    /// <summary>
    /// The shell's document handling: the design tabs, the active document's host and loader,
    /// creating/opening/saving/closing layout files and the designer commands of the menus.
    /// </summary>
    public partial class DesignerShell
    {
        /// <summary>The math functions of the layout's folder (MathFunctions.xml).</summary>
        private DataSet oDSMathFunctions;

        /// <summary>"Design" when the selected tab shows a design surface, else "Code".</summary>
        private string CurrentDocumentView
        {
            get
            {
                if (tabControl2.SelectedIndex < 0) return "Design";
                TabPage page = tabControl2.TabPages[tabControl2.SelectedIndex];
                return page.Controls.Count > 0 && page.Controls[0] is HostControl ? "Design" : "Code";
            }
        }

        /// <summary>The loader the File > New menus use.</summary>
        private LoaderType CurrentMenuSelectionLoaderType
        {
            get { return _selectedLoaderType; }
        }

        /// <summary>The loader of the current document (kept in its tab's Tag).</summary>
        private LoaderType CurrentActiveDocumentLoaderType
        {
            get
            {
                int index = CurrentDocumentsDesignIndex;
                if (index < 0) return LoaderType.NoLoader;
                object tag = tabControl2.TabPages[index].Tag;
                return tag is LoaderType ? (LoaderType)tag : LoaderType.NoLoader;
            }
        }

        /// <summary>The host control of the current document; null when no document is open.</summary>
        private HostControl CurrentDocumentsHostControl
        {
            get
            {
                if (tabControl2.TabPages.Count == 0 || tabControl2.SelectedIndex < 0) return null;
                int index = CurrentDocumentsDesignIndex;
                if (index < 0) return null;
                TabPage page = tabControl2.TabPages[index];
                return page.Controls.Count > 0 ? page.Controls[0] as HostControl : null;
            }
        }

        /// <summary>Shows <paramref name="host"/> in a new tab and makes it the current document.</summary>
        private void AddTabForNewHost(string tabText, HostControl host)
        {
            TabPage tabPage = new TabPage(tabText.Trim());
            tabPage.Tag = CurrentMenuSelectionLoaderType;
            host.Parent = tabPage;
            host.Dock = DockStyle.Fill;
            tabControl2.TabPages.Add(tabPage);
            tabControl2.SelectedIndex = tabControl2.TabPages.Count - 1;
            PropertiesQuick1.SetHostFramework(host, HostFramework, Entityname);
            _hostSurfaceManager.ActiveDesignSurface = host.HostSurface;
            PointToolboxesAt(host.DesignerHost);
            this.OutputWindow.RichTextBox.Text = "Opened: " + tabPage.Text + "\n" + this.OutputWindow.RichTextBox.Text;
        }

        private void PointToolboxesAt(IDesignerHost host)
        {
            myToolboxExistingField.DesignerHost = host;
            myToolboxNewFields.DesignerHost = host;
            myToolboxChildLists.DesignerHost = host;
            myToolboxParentLists.DesignerHost = host;
            myToolboxGenericControls.DesignerHost = host;
            myToolboxSpecializedControls.DesignerHost = host;
            myToolboxCodeSnippets.DesignerHost = host;
            myToolboxContainerControls.DesignerHost = host;
            myToolboxCascadeControls.DesignerHost = host;
            myToolboxCustom.DesignerHost = host;
            toolbox3.DesignerHost = host;
        }

        /// <summary>A new, empty form document.</summary>
        private void FileCreate()
        {
            _formCount++;
            HostControl host = _hostSurfaceManager.GetNewHost(typeof(Form), CurrentMenuSelectionLoaderType,
                null, null, HostFramework, Entityname, EntityDescriptor);
            AddTabForNewHost("Form" + _formCount.ToString(), host);
        }

        /// <summary>Opens the layout file <paramref name="fileName"/>.</summary>
        private void FileOpen(string fileName, ActFramework framework, string entityName, CustomEntityDescriptor entityDescriptor)
        {
            _formCount++;
            HostControl host = _hostSurfaceManager.GetNewHost(fileName, framework, entityName, entityDescriptor);
            _selectedLoaderType = LoaderType.BasicDesignerLoader;
            AddTabForNewHost(Path.GetFileNameWithoutExtension(fileName), host);
            this.Text = "Impact Designer - " + Gallanex.Common.Utilities.Computer.JustFileName(fileName);
        }

        /// <summary>
        /// A new layout for <paramref name="fileName"/> that holds a copy of the controls of
        /// <paramref name="cForm"/> (the live form the layout is for), saved at once.
        /// </summary>
        private void FileCreateFromForm(Form cForm, string fileName, ActFramework framework, string entityName, CustomEntityDescriptor entityDescriptor)
        {
            _formCount++;
            _selectedLoaderType = LoaderType.BasicDesignerLoader;
            HostControl host = _hostSurfaceManager.GetNewHost(typeof(Form), LoaderType.BasicDesignerLoader,
                fileName, null, framework, entityName, entityDescriptor);
            IDesignerHost designerHost = host.DesignerHost;
            Form root = (Form)designerHost.RootComponent;
            root.Text = cForm.Text;
            root.ClientSize = cForm.ClientSize;
            foreach (Control control in cForm.Controls)
                CopyIntoDesigner(designerHost, control, root);
            string title = fileName != null ? Path.GetFileNameWithoutExtension(fileName) : "Form" + _formCount.ToString();
            AddTabForNewHost(title, host);
            if (fileName != null)
                ((BasicHostLoader)host.HostSurface.Loader).Save(false);
        }

        /// <summary>
        /// The default data-entry layout of the entity: one control per field of the entity, each made
        /// from the existing-fields toolbox's tool for it, with a label of the field's name before it,
        /// in columns as high as <paramref name="cForm"/>; saved to <paramref name="fileName"/> when
        /// <paramref name="lAutoSave"/>; with <paramref name="lAutoClose"/> the designer closes once the
        /// layout is written.
        /// </summary>
        private void FileCreateFromEntity(Form cForm, string fileName, ActFramework framework, string entityName,
            CustomEntityDescriptor entityDescriptor, bool lAutoSave, bool lAutoClose)
        {
            _formCount++;
            _selectedLoaderType = LoaderType.BasicDesignerLoader;
            HostControl host = _hostSurfaceManager.GetNewHost(typeof(Form), LoaderType.BasicDesignerLoader,
                fileName, null, framework, entityName, entityDescriptor);
            IDesignerHost designerHost = host.DesignerHost;
            Form root = (Form)designerHost.RootComponent;
            root.Text = entityName;
            root.ClientSize = cForm.ClientSize;
            AddTabForNewHost(fileName != null ? Path.GetFileNameWithoutExtension(fileName) : entityName, host);

            // The toolbox now points at the new document: its tools are the entity's fields.
            myToolboxExistingField.ToolboxType = ToolboxType.ACTAvailableFieldToolTypes;
            myToolboxExistingField.AddToolboxItemsACTFields(framework, entityName);
            System.Drawing.Design.ToolboxItem labelTool = new System.Drawing.Design.ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.LabelGallanex));
            int left = 10, top = 10, right = 0;
            foreach (System.Drawing.Design.ToolboxItem tool in myToolboxExistingField.Items)
            {
                object field = tool.Properties["ACTField"];
                if (field == null) continue;
                Control label = (Control)labelTool.CreateComponents(designerHost)[0];
                Control control = (Control)tool.CreateComponents(designerHost)[0];
                TypeDescriptor.GetProperties(control)["ACTField"].SetValue(control, field);
                label.Text = tool.DisplayName;
                label.SetBounds(left, top, 120, control.Height);
                control.SetBounds(left + 125, top, 200, control.Height);
                root.Controls.Add(label);
                root.Controls.Add(control);
                right = Math.Max(right, control.Right);
                top += control.Height + 6;
                if (top + control.Height > root.ClientSize.Height - 10)
                {
                    left += 345;
                    top = 10;
                }
            }
            if (right + 10 > root.ClientSize.Width)
                root.ClientSize = new System.Drawing.Size(right + 10, root.ClientSize.Height);
            if (lAutoSave && fileName != null)
            {
                ((BasicHostLoader)host.HostSurface.Loader).Save(false);
                if (lAutoClose)
                    this.Close();
            }
        }

        /// <summary>Creates a designer component like <paramref name="source"/> (type, name, properties, children) under <paramref name="parent"/>.</summary>
        private static void CopyIntoDesigner(IDesignerHost designerHost, Control source, Control parent)
        {
            string name = string.IsNullOrEmpty(source.Name) || designerHost.Container.Components[source.Name] != null ? null : source.Name;
            Control copy = (Control)(name == null ? designerHost.CreateComponent(source.GetType()) : designerHost.CreateComponent(source.GetType(), name));
            foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(source))
            {
                if (pd.IsReadOnly || pd.Name == "Name" || pd.Name == "Parent" || !pd.ShouldSerializeValue(source)) continue;
                if (pd.SerializationVisibility == DesignerSerializationVisibility.Hidden) continue;
                pd.SetValue(copy, pd.GetValue(source));
            }
            parent.Controls.Add(copy);
            foreach (Control child in source.Controls)
                if (child.Site == null)
                    CopyIntoDesigner(designerHost, child, copy);
        }

        /// <summary>Saves the math functions and the current document to its file.</summary>
        private void FileSave()
        {
            HostControl host = CurrentDocumentsHostControl;
            if (host == null) return;
            if (oDSMathFunctions != null)
                DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
            BasicHostLoader loader = host.HostSurface.Loader as BasicHostLoader;
            if (loader == null)
            {
                LogError(new Exception("Cannot persist document created without the basic loader"), "Cannot persist document created without the basic loader");
                return;
            }
            loader.Save(loader.fileName == null);
            this.OutputWindow.RichTextBox.Text = "Saved: " + loader.fileName + "\n" + this.OutputWindow.RichTextBox.Text;
        }

        /// <summary>Closes the current document, asking to save its changes first.</summary>
        private void FileClose()
        {
            HostControl host = CurrentDocumentsHostControl;
            if (host == null) return;
            BasicHostLoader loader = host.HostSurface.Loader as BasicHostLoader;
            if (loader != null && !loader.PromptDispose()) return;
            int index = CurrentDocumentsDesignIndex;
            tabControl2.TabPages.RemoveAt(index);
            host.HostSurface.Dispose();
            this.OutputWindow.RichTextBox.Text = "Closed: " + (loader != null ? loader.fileName : "") + "\n" + this.OutputWindow.RichTextBox.Text;
        }

        /// <summary>Shows the current document as layout XML, VB or C# code.</summary>
        private void SwitchToCode(string language)
        {
            HostControl host = CurrentDocumentsHostControl;
            if (host == null) return;
            IDesignerHost designerHost = host.DesignerHost;
            string code;
            if (language == "Xml")
            {
                BasicHostLoader loader = host.HostSurface.Loader as BasicHostLoader;
                if (loader == null) return;
                code = loader.GetLayoutXml();
            }
            else
            {
                DesignerSerializationManager manager = new DesignerSerializationManager(designerHost);
                CodeTypeDeclaration declaration;
                using (manager.CreateSession())
                {
                    TypeCodeDomSerializer serializer = (TypeCodeDomSerializer)manager.GetSerializer(
                        designerHost.RootComponent.GetType(), typeof(TypeCodeDomSerializer));
                    declaration = serializer.Serialize(manager, designerHost.RootComponent, designerHost.Container.Components);
                }
                CodeNamespace ns = new CodeNamespace("Gallanex.UI.Designer.Layouts");
                ns.Types.Add(declaration);
                CodeDomProvider provider = language == "VB"
                    ? (CodeDomProvider)new Microsoft.VisualBasic.VBCodeProvider()
                    : new Microsoft.CSharp.CSharpCodeProvider();
                using (StringWriter writer = new StringWriter())
                {
                    provider.GenerateCodeFromNamespace(ns, writer, new CodeGeneratorOptions());
                    code = writer.ToString();
                }
            }
            Form view = new Form();
            view.Text = tabControl2.TabPages[CurrentDocumentsDesignIndex].Text + " - " + language;
            RichTextBox text = new RichTextBox();
            text.Dock = DockStyle.Fill;
            text.ReadOnly = true;
            text.WordWrap = false;
            text.Text = code;
            view.Controls.Add(text);
            view.Show(this);
        }

        /// <summary>Runs a designer command (Undo, AlignLeft, BringToFront, ...) on the current document.</summary>
        private void PerformAction(string text)
        {
            HostControl host = CurrentDocumentsHostControl;
            if (host == null) return;
            if (text == "SelectNone")
            {
                ISelectionService selection = (ISelectionService)host.HostSurface.GetService(typeof(ISelectionService));
                if (selection != null) selection.SetSelectedComponents(new object[0], SelectionTypes.Replace);
                return;
            }
            CommandID command = FindCommand(typeof(StandardCommands), text) ?? FindCommand(typeof(MenuCommands), text);
            IMenuCommandService menuService = (IMenuCommandService)host.HostSurface.GetService(typeof(IMenuCommandService));
            if (command == null || menuService == null || !menuService.GlobalInvoke(command))
                this.OutputWindow.RichTextBox.Text = "Not available: " + text + "\n" + this.OutputWindow.RichTextBox.Text;
        }

        private static CommandID FindCommand(Type commands, string name)
        {
            FieldInfo field = commands.GetField(name, BindingFlags.Public | BindingFlags.Static);
            return field != null ? field.GetValue(null) as CommandID : null;
        }

        /// <summary>Another document tab: the surface, toolboxes and quick properties follow it.</summary>
        private void tabControl2_SelectedIndexChanged(object sender, EventArgs e)
        {
            HostControl host = CurrentDocumentsHostControl;
            if (host == null) return;
            _hostSurfaceManager.ActiveDesignSurface = host.HostSurface;
            PointToolboxesAt(host.DesignerHost);
            PropertiesQuick1.SetHostFramework(host, HostFramework, Entityname);
        }

        /// <summary>A quick-properties edit: the document is changed (for its loader) and the grid refreshed.</summary>
        private void quickProperties1_IsDirty(object sender, PropertyChangedEventArgs e)
        {
            HostControl host = CurrentDocumentsHostControl;
            if (host == null) return;
            IComponentChangeService changes = (IComponentChangeService)host.HostSurface.GetService(typeof(IComponentChangeService));
            if (changes != null && sender != null)
                changes.OnComponentChanged(sender, TypeDescriptor.GetProperties(sender)[e.PropertyName], null, null);
            propertyGrid1.Refresh();
        }
    }
}
