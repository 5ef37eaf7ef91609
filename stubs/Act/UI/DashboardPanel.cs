// Part of the ACT! stand-in (no ACT! type of this name): the dashboard view's content, the plainest form of ACT!'s
// dashboard designer. Its toolbox offers the dashboard components of the loaded assemblies (the controls marked
// CustomDashboardComponent(true)) by their toolbox names; the one chosen is made, connected to the logged-on framework
// and shown filling the view (in place of the one shown before).
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using Act.Framework.ComponentModel.Core.Dashboard;
using Act.Shared.ComponentModel;

namespace Act.UI
{
    public class DashboardPanel : Panel
    {
        private readonly Dictionary<string, Type> components = new Dictionary<string, Type>();
        private Control shown;

        internal DashboardPanel(ActApplication app)
        {
            Name = "dashboard";
            Dock = DockStyle.Fill;
            foreach (Assembly a in AppDomain.CurrentDomain.GetAssemblies())
                foreach (Type t in Types(a))
                {
                    CustomDashboardComponentAttribute marked = t == null ? null : (CustomDashboardComponentAttribute)Attribute.GetCustomAttribute(t, typeof(CustomDashboardComponentAttribute), false);
                    if (marked != null && marked.IsCustomDashboardComponent && typeof(Control).IsAssignableFrom(t) && !t.IsAbstract && t.GetConstructor(Type.EmptyTypes) != null)
                        components[ToolboxName(t)] = t;
                }
            List<string> names = new List<string>(components.Keys);
            names.Sort();
            ComboBox toolbox = new ComboBox { Name = "toolbox", Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
            toolbox.Items.AddRange(names.ToArray());
            toolbox.SelectedIndexChanged += delegate { Place(app, components[(string)toolbox.SelectedItem]); };
            Controls.Add(toolbox);
        }

        private void Place(ActApplication app, Type type)
        {
            if (shown != null) { Controls.Remove(shown); shown.Dispose(); shown = null; }
            try { shown = (Control)Activator.CreateInstance(type); }
            catch (Exception ex) { Console.WriteLine(type.FullName + ": " + (ex.InnerException ?? ex).Message); return; }
            shown.Dock = DockStyle.Fill;
            Controls.Add(shown);
            shown.BringToFront();
            BaseComponent component = shown as BaseComponent;
            if (component != null)
            {
                component.FrameworkDashboardComponent = new ActFrameworkDashboardComponent();
                component.FrameworkDashboardComponent.Connect(app.ActFramework);
            }
        }

        /// <summary>
        /// The toolbox name: the one its LayoutToolboxItemFriendlyName attribute gives, else (the attribute given without
        /// one) the class's static LayoutToolboxFriendlyName property, else the class name.
        /// </summary>
        private static string ToolboxName(Type t)
        {
            LayoutToolboxItemFriendlyNameAttribute named = (LayoutToolboxItemFriendlyNameAttribute)Attribute.GetCustomAttribute(t, typeof(LayoutToolboxItemFriendlyNameAttribute), false);
            if (named != null && !string.IsNullOrEmpty(named.FriendlyName)) return named.FriendlyName;
            PropertyInfo p = t.GetProperty("LayoutToolboxFriendlyName", BindingFlags.Public | BindingFlags.Static);
            return p != null ? Convert.ToString(p.GetValue(null, null)) : t.Name;
        }

        private static Type[] Types(Assembly a)
        {
            try { return a.GetTypes(); }
            catch (ReflectionTypeLoadException ex) { return ex.Types; }
            catch (Exception) { return new Type[0]; }
        }
    }
}
