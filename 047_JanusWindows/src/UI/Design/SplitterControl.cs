/*
 * Supplies design-time support for the docking panel manager and the rebar. The serializer writes
 * the manager's own code through the serializer for its base type. It then appends statements that
 * assign each sited panel's Id, add each panel to its owner's Panels collection, and replay the
 * layout through BeginPanelInfo, AddDockPanelInfo or AddFloatingPanelInfo, and EndPanelInfo. On
 * load it remembers the manager and waits for SerializationComplete; there it marks the manager's
 * designer as loaded, ends panel initialization, and unhooks itself. The rebar designer allows
 * selection only, hides the grid, and marks the control changed when the command bars dialog
 * returns OK.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.CodeDom;
using System.Collections;
using System.Reflection;
using Janus.Windows.Common.Design;

namespace Janus.Windows.UI.Design
{
    #region PanelManagerSerializer
    /// <summary>
    /// CodeDOM serializer for the panel manager; Deserialize and the SerializationComplete handler
    /// share the panelManager field, so a load always ends in that handler.
    /// </summary>
    public class PanelManagerSerializer : CodeDomSerializer
    {
        /// <summary>
        /// Manager returned by the last Deserialize call; if it is null, the completion handler
        /// fills it from the host's container.
        /// </summary>
        private Janus.Windows.UI.Dock.UIPanelManager panelManager;
        
        /// <summary>
        /// Hooks the helper's current-domain events before any serialization runs, as each designer
        /// and serializer in these files does.
        /// </summary>
        public PanelManagerSerializer()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        /// <summary>
        /// Looks up the named method by reflection and returns its result; any exception, including
        /// a lookup that finds no method, shows a message box and yields null.
        /// </summary>
        private object GetMethodValue(object obj, string methodName, object[] parameters)
        {
            try
            {
                MethodInfo mi = obj.GetType().GetMethod(methodName, BindingFlags.NonPublic);
                return mi.Invoke(obj, parameters);
            }
            catch
            {
                MessageBox.Show("Error trying to invoke method '" + methodName + "'");
            }
            return null;
        }
        /// <summary>
        /// Passes straight through to the base implementation.
        /// </summary>
        public override string GetTargetComponentName(CodeStatement statement, CodeExpression expression, Type targetType)
        {
            string name = base.GetTargetComponentName(statement, expression, targetType);
            return name;
        }
        
        public override object Deserialize(System.ComponentModel.Design.Serialization.IDesignerSerializationManager manager, object codeObject)
        {
            // The serializer registered for the manager's base type reads the ordinary component
            // statements; this class adds only the deferred completion step.
            CodeDomSerializer serializer = (CodeDomSerializer)manager.GetSerializer(typeof(Janus.Windows.UI.Dock.UIPanelManager).BaseType, typeof(CodeDomSerializer));

            object o = serializer.Deserialize(manager, codeObject);
            // Null when the result is not a panel manager; the completion handler then searches
            // the container instead.
            panelManager = o as Janus.Windows.UI.Dock.UIPanelManager;
            // Defers the final step until the manager has processed every statement of the load.
            manager.SerializationComplete += new EventHandler(manager_SerializationComplete);
            return o;
        }

        /// <summary>
        /// Runs at the end of a load: finds the manager, flags its designer's host as loaded, ends
        /// panel initialization, and then unsubscribes.
        /// </summary>
        private void manager_SerializationComplete(object sender, EventArgs e)
        {
            if(panelManager == null)
            {
                IDesignerSerializationManager manager = sender as IDesignerSerializationManager;
                if (manager != null)
                {
                    IDesignerHost host = manager.GetService(typeof(IDesignerHost)) as IDesignerHost;
                    if (host != null)
                    {
                        // Takes the first panel manager in the container and ignores any later
                        // ones.
                        foreach(IComponent c in host.Container.Components)
                        {
                            if(c is Janus.Windows.UI.Dock.UIPanelManager)
                            {
                                panelManager = c as Janus.Windows.UI.Dock.UIPanelManager;
                                break;
                            }
                        }
                    }
                }
            }
            if (panelManager != null)
            {
                UIPanelManagerDesigner designer = DesignHelper.GetCurrentDesigner(panelManager) as UIPanelManagerDesigner;
                // Initialization is ended only when the manager's current designer is a
                // UIPanelManagerDesigner; otherwise the manager is left as it is.
                if(designer != null)
                {
                    designer.PanelManagerDesigner_IsHostLoaded = true;
                    DesignHelper.EndPanelManagerInitialize(panelManager);
                }
                
            }
            // A new delegate for the same method and target removes the one added in Deserialize,
            // so a later load does not run this handler twice.
            IDesignerSerializationManager designerSerializationManager = sender as IDesignerSerializationManager;
            if(designerSerializationManager != null)
                designerSerializationManager.SerializationComplete -= new EventHandler(manager_SerializationComplete);;
        }

        /// <summary>
        /// Finds a type with this serializer's full name in the assembly of the given type,
        /// matching case-insensitively and throwing if it is absent, then builds it with its
        /// parameterless constructor.
        /// </summary>
        private CodeDomSerializer GetProperSerializer(Type tp)
        {
            Type serializerType = tp.Assembly.GetType(this.GetType().FullName, true, true);
            ConstructorInfo ci = serializerType.GetConstructor(new Type[]{});
            return (CodeDomSerializer)ci.Invoke(null);
        }
        public override object Serialize(System.ComponentModel.Design.Serialization.IDesignerSerializationManager manager, object value)
        {
            object output = null;
            try
            {
                Type baseType = value.GetType();
                // Walks up from the value's runtime type until it reaches a type whose full name
                // matches UIPanelManager's, ignoring case; baseType ends as null if no type
                // matches.
                for (; baseType != null && string.Compare(baseType.FullName, typeof(Janus.Windows.UI.Dock.UIPanelManager).FullName, true, System.Globalization.CultureInfo.InvariantCulture) != 0; baseType = baseType.BaseType) ;
                // The names match but the Type objects differ, as when the manager type comes from
                // another loaded copy of its assembly; the serializer from that same assembly then
                // handles the value.
                if (baseType != typeof(Janus.Windows.UI.Dock.UIPanelManager) && string.Compare(baseType.FullName, typeof(Janus.Windows.UI.Dock.UIPanelManager).FullName, true, System.Globalization.CultureInfo.InvariantCulture) == 0)
                {
                    CodeDomSerializer ser = this.GetProperSerializer(baseType);
                    return ser.Serialize(manager, value);
                }
                // Standard component code comes from the serializer for the manager type's own
                // base class.
                CodeDomSerializer serializer = (CodeDomSerializer)manager.GetSerializer(baseType.BaseType, typeof(CodeDomSerializer));
                output = serializer.Serialize(manager, value);

                CodeStatementCollection statements = null;
                if (output is CodeStatementCollection)
                {
                    statements = (CodeStatementCollection)output;
                }
                Janus.Windows.UI.Dock.UIPanelManager pm = (Janus.Windows.UI.Dock.UIPanelManager)value;
                // Panel statements are appended only when the manager holds at least one panel;
                // with none, the base serializer's output is returned unchanged.
                if (pm.Panels.Count > 0)
                {
                    // Id assignments come first, so the layout calls below name panels by the same
                    // Guid strings the panels already carry.
                    SerializePanels(pm, pm.Panels, statements);
                    statements.Add(new CodeCommentStatement(""));
                    statements.Add(new CodeCommentStatement("Design Time Panel Info:"));
                    statements.Add(new CodeCommentStatement(""));
                    // Field reference to the manager under its designer name, such as
                    // this.uiPanelManager1, used as the target of each generated layout call.
                    CodeFieldReferenceExpression pmRef = new CodeFieldReferenceExpression(new CodeThisReferenceExpression(), manager.GetName(value));
                    // BeginPanelInfo and EndPanelInfo bracket every AddDockPanelInfo and
                    // AddFloatingPanelInfo call in the generated code.
                    CodeExpression methodExpression = new CodeMethodInvokeExpression(pmRef, "BeginPanelInfo");
                    statements.Add(methodExpression);
                    // Prunes groups through the helper before the layout is read and written out.
                    DesignHelper.RemoveObsoleteGroups(pm);
                    IEnumerable dockingPanels = null;
                    IEnumerable floatingPanels = null;
                    // The helper returns the root docking and floating panel infos through the two
                    // ref parameters.
                    DesignHelper.GetPanelInfo(pm, ref dockingPanels, ref floatingPanels);
                    if(dockingPanels != null)
                    {
                        AddRootDockPanels(dockingPanels, statements, pmRef);
                    }
                    AddRootFloatingPanels(floatingPanels, statements, pmRef);
                    methodExpression = new CodeMethodInvokeExpression(pmRef, "EndPanelInfo");
                    statements.Add(methodExpression);
                }
            }
            catch (Exception ex)
            {
                // Any failure shows the exception text, and whatever the base serializer produced,
                // possibly null, is still returned.
                MessageBox.Show(ex.ToString(), "PanelManagerSerializer.Serialize");
            }
            return output;

        }
        /// <summary>
        /// Writes one AddDockPanelInfo call per root docking entry. A group passes Id, group style,
        /// dock style, static flag, size and state, then recurses into its children. A plain panel
        /// passes Id, dock style, size and state.
        /// </summary>
        private void AddRootDockPanels(IEnumerable panels, CodeStatementCollection statements, CodeFieldReferenceExpression pm)
        {
            CodeExpression expr;
            foreach (IPanelInfo pi in panels)
            {
                // The Guid is rebuilt from its string form, so the generated code reads new
                // System.Guid("...").
                CodeExpression panelId = new CodeObjectCreateExpression(typeof(Guid), new CodeExpression[]{ new CodePrimitiveExpression(pi.PanelId.ToString())});
                // The enum value is written as a field reference by its name, so the generated
                // code reads, for example, PanelDockStyle.Left.
                CodeExpression style = new CodeFieldReferenceExpression(new CodeTypeReferenceExpression(typeof(Janus.Windows.UI.Dock.PanelDockStyle)), pi.DockStyle.ToString());
                CodeExpression size = new CodeObjectCreateExpression(typeof(Size), new CodeExpression[]{ new CodePrimitiveExpression(pi.Size.Width), new CodePrimitiveExpression(pi.Size.Height)});
                CodeExpression state = new CodePrimitiveExpression(pi.CurrentState);
                if (pi.IsGroup)
                {
                    CodeExpression static_group = new CodePrimitiveExpression(pi.IsStaticGroup);
                    CodeExpression group_style = new CodeFieldReferenceExpression(new CodeTypeReferenceExpression(typeof(Janus.Windows.UI.Dock.PanelGroupStyle)), pi.GroupStyle.ToString());
                    expr = new CodeMethodInvokeExpression(pm, "AddDockPanelInfo", panelId, group_style, style, static_group, size, state);
                    statements.Add(expr);
                    AddChildDockPanels(pi.Children, statements, pm);
                }
                else
                {
                    expr = new CodeMethodInvokeExpression(pm, "AddDockPanelInfo", panelId, style, size, state);
                    statements.Add(expr);
                }
            }
        }
        /// <summary>
        /// Same scheme as for docking roots, with the floating location in place of the dock style;
        /// a group call puts the static flag before location and size.
        /// </summary>
        private void AddRootFloatingPanels(IEnumerable panels, CodeStatementCollection statements, CodeFieldReferenceExpression pm)
        {
            CodeExpression expr;
            foreach (IPanelInfo pi in panels)
            {
                CodeExpression panelId = new CodeObjectCreateExpression(typeof(Guid), new CodeExpression[]{ new CodePrimitiveExpression(pi.PanelId.ToString())});
                CodeExpression size = new CodeObjectCreateExpression(typeof(Size), new CodeExpression[]{ new CodePrimitiveExpression(pi.Size.Width), new CodePrimitiveExpression(pi.Size.Height)});
                CodeExpression location = new CodeObjectCreateExpression(typeof(Point), new CodeExpression[]{ new CodePrimitiveExpression(pi.FloatingLocation.X), new CodePrimitiveExpression(pi.FloatingLocation.Y)});
                CodeExpression state = new CodePrimitiveExpression(pi.CurrentState);
                if (pi.IsGroup)
                {
                    CodeExpression static_group = new CodePrimitiveExpression(pi.IsStaticGroup);
                    CodeExpression group_style = new CodeFieldReferenceExpression(new CodeTypeReferenceExpression(typeof(Janus.Windows.UI.Dock.PanelGroupStyle)), pi.GroupStyle.ToString());
                    expr = new CodeMethodInvokeExpression(pm, "AddFloatingPanelInfo", panelId, group_style, static_group, location, size, state);
                    statements.Add(expr);
                    AddChildFloatingPanels(pi.Children, statements, pm);
                }
                else
                {
                    expr = new CodeMethodInvokeExpression(pm, "AddFloatingPanelInfo", panelId, location, size, state);
                    statements.Add(expr);
                }
            }
        }
        /// <summary>
        /// Each child call names both its own Id and its parent's Id, and carries a tile size
        /// instead of a Size. Nested groups recurse depth first, so a group's call is always
        /// written before its children's calls.
        /// </summary>
        private void AddChildDockPanels(IEnumerable panels, CodeStatementCollection statements, CodeFieldReferenceExpression pm)
        {
            CodeExpression expr;
            foreach (IPanelInfo pi in panels)
            {
                CodeExpression panelInfoPanelId = new CodeObjectCreateExpression(typeof(Guid), new CodeExpression[]{ new CodePrimitiveExpression(pi.PanelId.ToString())});
                // The parent's Guid links this entry to its group's call, which was added earlier.
                CodeExpression groupInfoPanelId = new CodeObjectCreateExpression(typeof(Guid), new CodeExpression[]{ new CodePrimitiveExpression(pi.Parent.PanelId.ToString())});
                CodeExpression tileGroupSize = new CodePrimitiveExpression(pi.TileSize);
                CodeExpression state = new CodePrimitiveExpression(pi.CurrentState);
                if (pi.IsGroup)
                {
                    CodeExpression static_group = new CodePrimitiveExpression(pi.IsStaticGroup);
                    CodeExpression group_style = new CodeFieldReferenceExpression(new CodeTypeReferenceExpression(typeof(Janus.Windows.UI.Dock.PanelGroupStyle)), pi.GroupStyle.ToString());
                    expr = new CodeMethodInvokeExpression(pm, "AddDockPanelInfo", panelInfoPanelId, groupInfoPanelId, group_style, static_group, tileGroupSize, state);
                    statements.Add(expr);
                    AddChildDockPanels(pi.Children, statements, pm);
                }
                else
                {
                    expr = new CodeMethodInvokeExpression(pm, "AddDockPanelInfo", panelInfoPanelId, groupInfoPanelId, tileGroupSize, state);
                    statements.Add(expr);
                }
            }
        }

        /// <summary>
        /// Floating counterpart of AddChildDockPanels, with the same argument order, calling
        /// AddFloatingPanelInfo.
        /// </summary>
        private void AddChildFloatingPanels(IEnumerable panels, CodeStatementCollection statements, CodeFieldReferenceExpression pm)
        {
            CodeExpression expr;
            foreach (IPanelInfo pi in panels)
            {
                CodeExpression panelInfoPanelId = new CodeObjectCreateExpression(typeof(Guid), new CodeExpression[]{ new CodePrimitiveExpression(pi.PanelId.ToString())});
                CodeExpression groupInfoPanelId = new CodeObjectCreateExpression(typeof(Guid), new CodeExpression[]{ new CodePrimitiveExpression(pi.Parent.PanelId.ToString())});
                CodeExpression tileGroupSize = new CodePrimitiveExpression(pi.TileSize);
                CodeExpression state = new CodePrimitiveExpression(pi.CurrentState);
                if (pi.IsGroup)
                {
                    CodeExpression static_group = new CodePrimitiveExpression(pi.IsStaticGroup);
                    CodeExpression group_style = new CodeFieldReferenceExpression(new CodeTypeReferenceExpression(typeof(Janus.Windows.UI.Dock.PanelGroupStyle)), pi.GroupStyle.ToString());
                    expr = new CodeMethodInvokeExpression(pm, "AddFloatingPanelInfo", panelInfoPanelId, groupInfoPanelId, group_style, static_group, tileGroupSize, state);
                    statements.Add(expr);
                    AddChildFloatingPanels(pi.Children, statements, pm);
                }
                else
                {
                    expr = new CodeMethodInvokeExpression(pm, "AddFloatingPanelInfo", panelInfoPanelId, groupInfoPanelId, tileGroupSize, state);
                    statements.Add(expr);
                }
            }
        }
        /// <summary>
        /// For each sited panel, it writes the Id assignment, StaticGroup = true for a static
        /// group, recurses into a group's own panels, and then adds the panel to its owner's
        /// Panels. An unsited panel is skipped together with all its children.
        /// </summary>
        private void SerializePanels(Janus.Windows.UI.Dock.UIPanelManager panelManager, Janus.Windows.UI.Dock.UIPanelCollection panels, CodeStatementCollection statements)
        {
            CodeExpression expr;
            CodeFieldReferenceExpression fieldRef;
            CodeStatement stmt;
            foreach (Janus.Windows.UI.Dock.UIPanelBase panel in panels)
            {
                if (panel.Site != null)
                {
                    fieldRef = new CodeFieldReferenceExpression(new CodeThisReferenceExpression(), panel.Site.Name);
                    expr = new CodePropertyReferenceExpression(fieldRef, "Id");
                    Guid id = panel.Id; 
                    stmt = new CodeAssignStatement(expr, new CodeObjectCreateExpression(typeof(Guid), new CodePrimitiveExpression(id.ToString()))); 
                    statements.Add(stmt);
    
                    if(panel is Janus.Windows.UI.Dock.UIPanelGroup)
                    {
                        if(((Janus.Windows.UI.Dock.UIPanelGroup)panel).StaticGroup)
                        {
                            fieldRef = new CodeFieldReferenceExpression(new CodeThisReferenceExpression(), panel.Site.Name);
                            expr = new CodePropertyReferenceExpression(fieldRef, "StaticGroup");
                            stmt = new CodeAssignStatement(expr, new CodePrimitiveExpression(true));
                            statements.Add(stmt);
                        }
                        // Recursion runs before this group's own Add. For a group G holding A and
                        // B, the order is G.Id, A.Id, Add(A), B.Id, Add(B), Add(G).
                        SerializePanels(panelManager, ((Janus.Windows.UI.Dock.UIPanelGroup)panel).Panels, statements);
                    }
                    // The owner comes from the helper and must have a site, because its site name
                    // becomes the field written in the code.
                    fieldRef = new CodeFieldReferenceExpression(new CodeThisReferenceExpression(), DesignHelper.GetPanelOwner(panel).Site.Name);
                    expr = new CodePropertyReferenceExpression(fieldRef, "Panels");
                    expr = new CodeMethodInvokeExpression(expr, "Add", new CodeFieldReferenceExpression(new CodeThisReferenceExpression(), panel.Site.Name));
                    statements.Add(expr);
                }
            }
        }
    }

    #endregion

    #region RebarDesigner
    /// <summary>
    /// Parent-control designer for the rebar that shows a selection but allows no moving or
    /// resizing.
    /// </summary>
    public class RebarDesigner : System.Windows.Forms.Design.ParentControlDesigner
    {
        #region Constructor
        public RebarDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        #endregion

        #region Overrides

        public override System.Windows.Forms.Design.SelectionRules SelectionRules
        {
            get
            {
                // Visible alone gives a selection frame with no move or size grips.
                return System.Windows.Forms.Design.SelectionRules.Visible;
            }
        }

        #endregion

        /// <summary>
        /// Opens the command bars designer for the rebar's command manager and flags a change only
        /// when the dialog returns OK; for any other control it does nothing.
        /// </summary>
        private void OnCustomize(object sender, EventArgs e)
        {
            Janus.Windows.UI.CommandBars.UIRebar rebar = this.Control as Janus.Windows.UI.CommandBars.UIRebar;
            if(rebar != null)
            {
                DialogResult res = DesignHelper.ShowCommandBarsDesignerDialog(rebar.CommandManager);
                if(res == System.Windows.Forms.DialogResult.OK)
                    this.SetDirty();
            }
        } 
       /// <summary>
       /// Raises changing and then changed with BackColor as the reported member, so the host
       /// records a modification; no property value is set.
       /// </summary>
       void SetDirty()
        {
            PropertyDescriptor prop = TypeDescriptor.GetProperties(this.Component)["BackColor"];
            this.RaiseComponentChanging(prop);
            this.RaiseComponentChanged(prop, null, this.Component.Site);
        }

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            // Turns off the design-time grid on the rebar's surface.
            this.DrawGrid = false;
        }
    }
    #endregion
}
