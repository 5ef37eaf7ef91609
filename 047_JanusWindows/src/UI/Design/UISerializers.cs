/*
 * Holds design-time serializers for command bars and a designer for docking panels. The layout
 * serializer only names the layout type for its base class. The command serializer first asks the
 * manager for each command named in Add or AddRange calls, then hands the statements to the base
 * serializer. The panel designer sets selection rules from the dock style and lets the manager's
 * drag handler see messages first. It sends left-button, cursor and captured mouse-move messages
 * straight to default window processing.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.CodeDom;
using System.Collections;
using Janus.Windows.Common.Design;

namespace Janus.Windows.UI.Design
{
    #region UICommandBarsLayoutSerializer
    /// <summary>
    /// Reuses the base layout serializer and supplies only the layout type it handles.
    /// </summary>
    public class UICommandBarsLayoutSerializer : JanusLayoutSerializer
    {
        public UICommandBarsLayoutSerializer()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        protected override Type LayoutType
        {
            get
            {
                return typeof(Janus.Windows.UI.CommandBars.UICommandBarsLayout);
            }
        }
    }
    #endregion

    public class UICommandSerializer : CodeDomSerializer
    {
        public UICommandSerializer()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        public override object Deserialize(System.ComponentModel.Design.Serialization.IDesignerSerializationManager manager, object codeObject)
        {
            try
            {
                // The serializer for the base type of UICommand does the actual reading of the
                // statements.
                CodeDomSerializer serializer = (CodeDomSerializer)manager.GetSerializer(typeof(Janus.Windows.UI.CommandBars.UICommand).BaseType, typeof(CodeDomSerializer));

                if(codeObject is CodeStatementCollection)
                {
                    CodeStatementCollection statements = (CodeStatementCollection)codeObject;
                    // Scans each expression statement for Add or AddRange calls, ignoring case.
                    // For AddRange(new X[] { a, b }) it requests a and then b; for Add(a) it
                    // requests a.
                    foreach(CodeStatement stmt in statements)
                    {
                        if(stmt is CodeExpressionStatement)
                        {
                            CodeExpressionStatement expr = (CodeExpressionStatement)stmt;
                            if(expr.Expression is CodeMethodInvokeExpression)
                            {
                                CodeMethodInvokeExpression mie = (CodeMethodInvokeExpression)expr.Expression;
                                if(string.Compare(mie.Method.MethodName, "AddRange", true) == 0)
                                {
                                    string[] childCommands = GetChildCommandNames(mie);
                                    foreach(string childCommand in childCommands)
                                    {
                                        // The result is discarded; the call only makes the manager
                                        // resolve the named object before the statements below
                                        // refer to it.
                                        manager.GetInstance(childCommand);
                                    }
                                }
                                else if(string.Compare(mie.Method.MethodName, "Add", true) == 0 && mie.Parameters[0] is CodeVariableReferenceExpression)
                                {
                                    CodeVariableReferenceExpression vre = (CodeVariableReferenceExpression)mie.Parameters[0];
                                    manager.GetInstance(vre.VariableName);
                                }
                            }
                        }
                    }
                }
                
                // Runs after every referenced command has been requested, so the base serializer
                // sees those names already resolved.
                object output = serializer.Deserialize(manager, codeObject);

                return output;
            }
            catch(Exception ex)
            {
                // Any error shows the exception text and makes the method return null.
                MessageBox.Show(ex.ToString());
            }
            return null;
        }
       

        /// <summary>
        /// Returns the variable names among the initializers of an array passed as the first
        /// argument. Other kinds of initializer are skipped, and any other first argument gives an
        /// empty array.
        /// </summary>
        private string[] GetChildCommandNames(CodeMethodInvokeExpression mie)
        {
            ArrayList items = new ArrayList();
            if(mie.Parameters[0] is CodeArrayCreateExpression)
            {
                CodeArrayCreateExpression arr = (CodeArrayCreateExpression)mie.Parameters[0];
                foreach(CodeExpression expr in arr.Initializers)
                {
                    if(expr is CodeVariableReferenceExpression)
                    {
                        CodeVariableReferenceExpression vre = (CodeVariableReferenceExpression)expr;
                        items.Add(vre.VariableName);
                    }
                }
            }
            string[] output = new string[items.Count];
            for(int i = 0; i < output.Length; i++)
            {
                output[i] = (string)items[i];
            }
            return output;
        }
        public override object Serialize(System.ComponentModel.Design.Serialization.IDesignerSerializationManager manager, object value)
        {
            // Writes with the serializer registered for Component, not the one for the command's
            // base type that Deserialize uses.
            CodeDomSerializer serializer = (CodeDomSerializer)manager.GetSerializer(typeof(Component), typeof(CodeDomSerializer));
            return serializer.Serialize(manager, value);
        }
    }

    #region UIPanelBaseDesigner
    /// <summary>
    /// Designer for docking panels that restricts sizing to suit the dock style and filters mouse
    /// messages through the panel manager.
    /// </summary>
    public class UIPanelBaseDesigner : System.Windows.Forms.Design.ControlDesigner
    {
        /// <summary>
        /// Win32 message ids that WndProc handles itself.
        /// </summary>
        private const int WM_SETCURSOR = 0x0020;
        private const int WM_MOUSEMOVE = 0x0200;
        private const int WM_LBUTTONDOWN = 0x0201;
        private const int WM_LBUTTONUP = 0x0202;

        /// <summary>
        /// The designed component, stored in Initialize; SelectionRules and Panel cast it to
        /// UIPanelBase.
        /// </summary>
        object panel;

        #region Constructor
        public UIPanelBaseDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        #endregion

        #region Properties
        public override System.Windows.Forms.Design.SelectionRules SelectionRules
        {
            get
            {
                // A panel outside any group can be sized only on the edge opposite its docked
                // side: Bottom gets TopSizeable and Left gets RightSizeable. Any other dock style
                // is locked.
                Janus.Windows.UI.Dock.UIPanelBase pnl = (Janus.Windows.UI.Dock.UIPanelBase)panel;
                if(pnl.ParentGroup == null)
                {
                    System.Windows.Forms.Design.SelectionRules sr = System.Windows.Forms.Design.SelectionRules.Visible;
                    switch(pnl.DockStyle)
                    {
                        case Janus.Windows.UI.Dock.PanelDockStyle.Bottom:
                            sr |= System.Windows.Forms.Design.SelectionRules.TopSizeable;
                            break;
                        case Janus.Windows.UI.Dock.PanelDockStyle.Top:
                            sr |= System.Windows.Forms.Design.SelectionRules.BottomSizeable;
                            break;
                        case Janus.Windows.UI.Dock.PanelDockStyle.Left:
                            sr |= System.Windows.Forms.Design.SelectionRules.RightSizeable;
                            break;
                        case Janus.Windows.UI.Dock.PanelDockStyle.Right:
                            sr |= System.Windows.Forms.Design.SelectionRules.LeftSizeable;
                            break;
                        default:
                            sr |= System.Windows.Forms.Design.SelectionRules.Locked;
                            break;
                    }
                    return sr;
                }
                else
                {
                    // A panel inside a group is always locked.
                    return System.Windows.Forms.Design.SelectionRules.Visible | System.Windows.Forms.Design.SelectionRules.Locked;
                }
            }
        }
        /// <summary>
        /// Null when the component is not a UIPanelBase, and WndProc then skips the drag handler.
        /// </summary>
        internal Janus.Windows.UI.Dock.UIPanelManager PanelManager
        {
            get
            {
                if(this.Component is Janus.Windows.UI.Dock.UIPanelBase)
                {
                    return ((Janus.Windows.UI.Dock.UIPanelBase)this.Component).PanelManager;
                }
                return null;
            }
        }
        Janus.Windows.UI.Dock.UIPanelBase Panel
        {
            get
            {
                return (Janus.Windows.UI.Dock.UIPanelBase)this.panel;
            }
            set
            {
                this.panel = value;
            }
        }
        #endregion

        #region Overrides
        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            this.panel = component;
            // Turns off the designer's own drag-drop handling for the panel.
            this.EnableDragDrop(false);
        }
        #endregion

        /// <summary>
        /// Ends any panel resize still in progress, through the helper.
        /// </summary>
        private void OnSelectionChanged(object sender, EventArgs e)
        {
            DesignHelper.ForceEndPanelResize((Janus.Windows.UI.Dock.UIPanelBase)this.Control);
        }

        protected override void WndProc(ref Message msg) 
        {
            try
            {
                if(this.PanelManager != null)
                {
                    // The manager's drag handler sees each message first; if it consumes the
                    // message, nothing else here runs.
                    System.Windows.Forms.IMessageFilter filter = DesignHelper.GetDragHandler(this.PanelManager);
                    if(filter != null && filter.PreFilterMessage(ref msg))
                        return;
                }
                switch(msg.Msg) 
                {
                    case WM_LBUTTONDOWN: 
                        // A left click makes this panel the only selected component before default
                        // processing.
                        ISelectionService ss = (ISelectionService)GetService(typeof(ISelectionService));
                        if(ss != null) 
                        {
                            ArrayList arr = new ArrayList();
                            arr.Add(this.Control);
                            ss.SetSelectedComponents(arr);
                        }
                        DefWndProc(ref msg);
                        return;
                    case WM_SETCURSOR:
                        DefWndProc(ref msg);
                        return;
                    case WM_MOUSEMOVE:
                        // Moves made while the control has mouse capture go to default processing;
                        // other moves fall through to the base designer.
                        if(Control.Capture)
                        {
                            DefWndProc(ref msg);
                            return;
                        }
                        break;
                    case WM_LBUTTONUP:
                        
                        DefWndProc(ref msg);
                        return;
                }
                
                // Messages not handled above reach the base designer's processing.
                base.WndProc (ref msg);
            }
            catch
            {
                // if there's any exception while trying to process the message, end resizing the panel.
                DesignHelper.ForceEndPanelResize((Janus.Windows.UI.Dock.UIPanelBase)this.Control);
                // The message still goes to the base designer, and an exception here is no longer
                // caught.
                base.WndProc (ref msg);
            }
            
        }

        /// <summary>
        /// Disables the designer's drag rectangle for panels.
        /// </summary>
        protected override bool EnableDragRect
        {
            get
            {
                return false;
            }
        }
    }
    #endregion
}
