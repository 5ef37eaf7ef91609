/*
 * Applies a saved layout file to an existing form or user control. LayoutSync reads the file and
 * rewrites one assembly reference. It wraps the text in a root element and passes each top-level
 * Object element to SyncObject twice: once to locate or create the control and set its properties,
 * then again to walk its child objects. SyncObject resolves controls by name against the target
 * and creates missing ones. It hands Property nodes to SyncProperty, which converts values through
 * SyncValue, type converters, binary data or ReadInstanceDescriptor. Nearly every failure is
 * passed to LogError instead of being thrown.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows.Forms;
using System.Xml;
using System.Diagnostics;
using Gallanex.Common.Utilities;
using Gallanex.Common.Toolkit;
using Gallanex.UI.Designer.Components;
using Janus.Windows.UI.Tab;
using FindControls = Gallanex.Common.Utilities.Computer;


namespace Gallanex.UI.Designer
{
    /// <summary>
    /// Summary description for LayoutSync.
    /// </summary>
    public class FormLayoutSync
    {
        /// <summary>
        /// The target user control and the target form stay null unless their own constructor sets
        /// them, and the rest of the class checks each one separately. The preferences folder is
        /// built under the user's Personal folder from the company and description that
        /// AssemblyInfo reports. When SyncNow is true the layout is applied at once and the
        /// returned name is discarded.
        /// </summary>
        public FormLayoutSync(UserControl cUserControl, string fileName, bool SyncNow)
        {
            targetUserControl = cUserControl;
            this.fileName = fileName;
            assemblyinfo = new AssemblyInfo();
            Preferences = new PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + assemblyinfo.Company + "\\" + assemblyinfo.Description + "\\");
            SelectedProperties = Preferences.GetValue("SelectedProperties");
            if (SyncNow) LayoutSync();
        }


        public FormLayoutSync(Form cForm, string fileName, bool SyncNow)
        {
            targetForm = cForm;
            this.fileName = fileName;
            assemblyinfo = new AssemblyInfo();
            Preferences = new PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + assemblyinfo.Company + "\\" + assemblyinfo.Description + "\\");
            SelectedProperties = Preferences.GetValue("SelectedProperties");
            if (SyncNow) LayoutSync();
        }
        /// <summary>
        /// Returns the name attribute of the first top-level node that has one, or null. A failure
        /// while reading or parsing the file is logged, and whatever name was found so far is still
        /// returned.
        /// </summary>
        public string LayoutSync()
        {
            string sNodeName = null;
            ArrayList ar = new ArrayList();
            try
            {
                StreamReader sr = new StreamReader(fileName);
                string vData = sr.ReadToEnd();
                sr.Close();

                // Rewrites the version 3 assembly reference, first changing its public key token
                // and then its name and version to version 4. This lets Type.GetType resolve the
                // type attributes saved under the older assembly.
                string FromString = "Gallanex.Common.Classes.v3, Version=3.0.0.0, Culture=neutral, PublicKeyToken=null";
                string ToString = "Gallanex.Common.Classes.v3, Version=3.0.0.0, Culture=neutral, PublicKeyToken=f953deea6510eb6e";
                if (vData.ToString().Contains(FromString))
                {
                    vData = vData.Replace(FromString, ToString);
                }
                vData = vData.Replace("Gallanex.Common.Classes.v3, Version=3.0.0.0", "Gallanex.Common.Classes.v4, Version=4.0.0.0");


                // The file holds a series of top-level elements with no single root. Wrapping them
                // in one element lets LoadXml parse the text as a single document.
                vData = "<DOCUMENT_ELEMENT>" + vData + "</DOCUMENT_ELEMENT>";

                XmlDocument xmlDocument = new XmlDocument();
                xmlDocument.LoadXml(vData);

                XmlNode node;
                ////////////////
                //process the user controls
                foreach (object obj in xmlDocument.DocumentElement.ChildNodes)
                {
                    node = (XmlNode)obj;
                    // Only the first node with a name is recorded, so later top-level objects do
                    // not change the return value.
                    if (sNodeName == null && node.Attributes["name"] != null)
                    {
                        sNodeName = node.Attributes["name"].Value;
                    }

                    // The first call passes children as false, so the node's properties are
                    // applied but its child Object nodes are not followed. The second call passes
                    // the instance it found and walks the children. If the first call returns null
                    // or throws, the node's second call is skipped.
                    if (node.Name.Equals("Object"))
                    {
                        object instance;

                        try
                        {
                            instance = SyncObject(node, false, null);
                        }
                        catch (Exception ex)
                        {
                            instance = null;
                            LogError(ex, "FormSyncLayout:SyncObject");
                        }

                        if (instance != null)
                        {
                            try
                            {
                                SyncObject(node, true, instance);
                            }
                            catch (Exception ex)
                            {
                                instance = null;
                                LogError(ex, "FormSyncLayout:SyncObject=NULL");
                            }
                        }
                    }
                    else
                    {
                        // Top-level elements other than Object are logged and skipped, and
                        // processing continues with the next node.
                        string vStr = "FormSyncLayout:" + string.Format("Node type {0} is not allowed here.", node.Name);
                        LogError(new Exception("node.Name.Equals('Object')"), vStr);
                    }
                }



                ////////////////
                //process the user controls
                foreach (object obj in xmlDocument.DocumentElement.ChildNodes)
                {
                    // The same two-step processing runs again over the same nodes, so every
                    // property is applied a second time. This pass starts after all top-level
                    // objects have already been created or found.
                    node = (XmlNode)obj;
                    if (sNodeName == null && node.Attributes["name"] != null)
                    {
                        sNodeName = node.Attributes["name"].Value;
                    }

                    if (node.Name.Equals("Object"))
                    {
                        object instance;

                        try
                        {
                            instance = SyncObject(node, false, null);
                        }
                        catch (Exception ex)
                        {
                            instance = null;
                            LogError(ex, "FormSyncLayout:SyncObject");
                        }

                        if (instance != null)
                        {
                            try
                            {
                                SyncObject(node, true, instance);
                            }
                            catch (Exception ex)
                            {
                                instance = null;
                                LogError(ex, "FormSyncLayout:SyncObject=NULL");
                            }
                        }
                    }
                    else
                    {
                        string vStr = "FormSyncLayout:" + string.Format("Node type {0} is not allowed here.", node.Name);
                        LogError(new Exception("node.Name.Equals('Object')"), vStr);
                    }
                }
            }
            catch (Exception ex)
            {
                // Catches file access and XML parse errors from the whole method, so a bad file
                // never throws to the caller.
                LogError(ex, "FormSyncLayout:LayoutSync");
            }
            return sNodeName;
        }

        /// <summary>
        /// Path of the layout file that LayoutSync reads. It can be changed before calling
        /// LayoutSync again.
        /// </summary>
        public string fileName { get { return _fileName; } set { _fileName = value; } }
        private string _fileName = string.Empty;
        private string SelectedProperties;
        private AssemblyInfo assemblyinfo;
        private Form targetForm = null;
        private UserControl targetUserControl = null;
        PreferencesDataSet Preferences;


        /// <summary>
        /// Resolves the control for one Object node and applies its child nodes. With children
        /// false, child Object nodes are not followed, because no child list is resolved.
        /// instanceparent becomes the Parent of any control other than the target form. The method
        /// returns the instance, or null when the type or control cannot be resolved or when a
        /// child object or event fails.
        /// </summary>
        private object SyncObject(XmlNode node, bool children, object instanceparent)
        {

            XmlAttribute typeAttr = node.Attributes["type"];
            string vErr;
            //validate and get the assembly
            if (typeAttr == null)
            {
                vErr = "FormSyncLayout:typeAttr == null";
                LogError(new Exception("<Object> tag is missing required type attribute"), vErr);
                return null;
            }

            // Type.GetType needs an assembly-qualified name here. That is why LayoutSync rewrites
            // the assembly reference before parsing.
            Type type = Type.GetType(typeAttr.Value);
            if (type == null)
            {
                vErr = "FormSyncLayout:type == null";
                LogError(new Exception(string.Format("Type {0} could not be loaded.", typeAttr.Value)), vErr);
                return null;
            }



            XmlAttribute nameAttr = node.Attributes["name"];
            object instance = null;

            // Component types are looked up on the target by name, or created as controls. Every
            // other type is simply instantiated.
            if (typeof(IComponent).IsAssignableFrom(type))
            {

                // A nameless component node stands for the root itself: the target form, or the
                // target user control when there is no form.
                if (nameAttr == null)
                {
                    instance = targetForm;
                    if (instance == null)
                    {
                        if (targetUserControl != null)
                        {
                            instance = targetUserControl;
                        }
                    }
                }
                else
                {
                    // The name Form1 is treated as the root as well, whichever target is actually
                    // set.
                    if (nameAttr.Value == "Form1")
                    {
                        instance = targetForm;
                        if (instance == null)
                        {
                            if (targetUserControl != null)
                            {
                                instance = targetUserControl;
                            }
                        }

                    }
                    else
                    {
                        // If both a form and a user control were set, the user control's result
                        // would overwrite the form's, even when that result is null.
                        if (nameAttr.Value.LastIndexOf("_") == -1)
                        {
                            if (targetForm != null)
                            {
                                instance = FindControls.FindControl(nameAttr.Value, targetForm);
                            }
                            if (targetUserControl != null)
                            {
                                instance = FindControls.FindControl(nameAttr.Value, targetUserControl);
                            }
                        }
                        else
                        {
                            // Names with an underscore are tried first without the suffix after
                            // the last underscore, then in full. For example, ucEditing_1 first
                            // looks for ucEditing. Any lookup exception leaves instance null,
                            // which leads to creation below.
                            try
                            {
                                //trap ucEditing_1 style controls that just have duplicate name from
                                //merging
                                instance = null;
                                if (targetForm != null)
                                {
                                    instance = FindControls.FindControl(nameAttr.Value.Substring(0, nameAttr.Value.LastIndexOf("_")), targetForm);
                                    if (instance == null)
                                    {
                                        instance = FindControls.FindControl(nameAttr.Value, targetForm);
                                    }
                                }

                                if (targetUserControl != null)
                                {
                                    instance = FindControls.FindControl(nameAttr.Value.Substring(0, nameAttr.Value.LastIndexOf("_")), targetUserControl);
                                    if (instance == null)
                                    {
                                        instance = FindControls.FindControl(nameAttr.Value, targetUserControl);
                                    }
                                }
                            }
                            catch (Exception)
                            {
                                instance = null;
                            }
                        }

                        //==================
                        //If inststance is still null and the type is of a specific class then create it on the specified parent instance
                        if (instance == null)
                        {
                            // A control that is still missing is created with a parameterless
                            // constructor, given the saved name, and added to the target's
                            // Controls. The two navigation panel types and the rebar type are
                            // never created here, so their nodes return null.
                            try
                            {

                                // The single bar is a non-short-circuit OR: both comparisons run,
                                // with the same result as two checks.
                                if (type.ToString() == "Gallanex.Common.Classes.usrPanelNavBarV2"
                                    | type.ToString() == "Gallanex.Common.Classes.usrPanelNavBar")
                                {
                                    if (targetUserControl != null)
                                    {
                                    }
                                }
                                else
                                {
                                    if (type.ToString() != "Janus.Windows.UI.CommandBars.UIRebar")
                                    {
                                        Control ctrl = (Control)Activator.CreateInstance(type);
                                        if (ctrl != null)
                                        {
                                            ctrl.Name = nameAttr.Value;
                                            if (targetForm != null)
                                            {
                                                targetForm.Controls.Add(ctrl);
                                            }

                                            if (targetUserControl != null)
                                            {
                                                targetUserControl.Controls.Add(ctrl);
                                            }
                                            instance = ctrl;
                                        }
                                    }
                                }
                            }
                            catch (Exception exc)
                            {
                                // Creation failures are written straight to the error log,
                                // bypassing the message filter in LogError.
                                Gallanex.Common.Utilities.LogError.Write(exc, "Could not create control type: " + type.ToString() + ". " + exc.Message, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileName, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileVersion.ToString());
                            }
                        }
                    }
                }
            }
            else
            {
                // Types that are not components are created directly and are not looked up on the
                // target.
                instance = Activator.CreateInstance(type);
            }

            if (instance != null)
            {

                /////////////////////////////////////////
                //If needed add to a tabpage tabpage does not parent itself
                if (instance != targetForm)
                {
                    // Only the target form is exempt from this step. Any other instance, including
                    // the target user control, gets instanceparent as its Parent whenever the two
                    // differ. A failed assignment is swallowed.
                    if (((Control)instance).Parent == instanceparent)
                    {

                    }
                    else
                    {
                        try
                        { ((Control)instance).Parent = (Control)instanceparent; }
                        catch (Exception)
                        { }
                        // A tab page is also added to the TabPages of its parent tab control,
                        // since assigning Parent alone does not register it there.
                        if (type.FullName == "Janus.Windows.UI.Tab.UITabPage")
                        {
                            ((UITab)((Control)instance).Parent).TabPages.Add((UITabPage)(Control)instance);
                        }
                    }
                }

                //////////////////////////////////////////////////
                //Child Nodes

                XmlAttribute childrenAttr = node.Attributes["children"];
                IList childList = null;

                // The children attribute names a collection property. Its descriptor is read from
                // the target form, or from the target user control if one is set, and its value is
                // then read from this instance. A null childList makes the loop below ignore child
                // Object nodes.
                if (children)
                {
                    if (childrenAttr != null)
                    {
                        PropertyDescriptor childProp = null;

                        if (targetForm != null)
                        {
                            childProp = TypeDescriptor.GetProperties(targetForm)[childrenAttr.Value];
                        }
                        if (targetUserControl != null)
                        {
                            childProp = TypeDescriptor.GetProperties(targetUserControl)[childrenAttr.Value];
                        }

                        if (childProp == null)
                        {
                            // A missing collection property is shown to the user in a message box
                            // instead of being logged.
                            MessageBox.Show(String.Format("The children attribute lists {0} as the child collection but this is not a property on {1}", childrenAttr.Value, instance.GetType().FullName), "Gallanex Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        }
                        else
                        {
                            childList = childProp.GetValue(instance) as IList;

                            if (childList == null)
                            {
                                vErr = "FormSyncLayout: " + String.Format("The property {0} was found but did not return a valid IList", childProp.Name);
                                LogError(new Exception(vErr), vErr);
                            }
                        }
                    }
                }



                // Child nodes are sent by element name: Object recurses with this instance as
                // parent, Property goes to SyncProperty, and Event goes to SyncEvent. Any other
                // element name is ignored.
                foreach (XmlNode childNode in node.ChildNodes)
                {

                    if (childNode.Name.Equals("Object"))
                    {
                        if (childrenAttr == null)
                        {
                            vErr = "FormSyncLayout: Child object found but there is no children attribute";
                            LogError(new Exception(vErr), vErr);
                        }
                        else if (childList != null)
                        {
                            try
                            {
                                if (instance != null)
                                    SyncObject(childNode, children, instance);
                            }
                            catch (Exception ex)
                            {
                                // After a child object or event fails, instance stays null for the
                                // remaining nodes, and the method returns null to its caller.
                                instance = null;
                                LogError(ex, "FormSyncLayout:SyncObject=childList");
                            }
                        }
                    }


                    else if (childNode.Name.Equals("Property"))
                    {
                        try
                        { SyncProperty(childNode, instance); }
                        catch (Exception ex)
                        { LogError(ex, "FormSyncLayout:SyncProperty"); }
                    }
                    else if (childNode.Name.Equals("Event"))
                    {
                        try
                        {
                            SyncEvent(childNode, instance);
                        }
                        catch (Exception ex)
                        {
                            instance = null;
                            LogError(ex, "FormSyncLayout:SyncEvent");
                        }
                    }
                }

                return instance;
            }
            else
            { return null; }
        }


        private void SyncEvent(XmlNode childNode, object instance)
        {

        }

        /// <summary>
        /// Sets one named property on instance from a Property node. Content properties are filled
        /// through their collection or sub-object. Any other property gets a converted value.
        /// Unknown names other than the two aliases are skipped without logging.
        /// </summary>
        private void SyncProperty(XmlNode node, object instance)
        {
            XmlAttribute nameAttr = node.Attributes["name"];
            string vErr;
            if (nameAttr == null)
            {
                vErr = "FormSyncLayout: Property has no name";
                LogError(new Exception("Property has no name"), vErr);
            }
            else
            {

                PropertyDescriptor prop = TypeDescriptor.GetProperties(instance)[nameAttr.Value];
                if (prop == null)
                {
                    // isVisible and isEnabled are read as aliases for Visible and Enabled when no
                    // property has the saved name.
                    switch (nameAttr.Value)
                    {
                        case "isVisible":
                            prop = TypeDescriptor.GetProperties(instance)["Visible"];
                            break;
                        case "isEnabled":
                            prop = TypeDescriptor.GetProperties(instance)["Enabled"];
                            break;
                        default:
                            return;
                    }
                }

                // Content-serialized properties are not replaced. Their current value is filled in
                // place: by adding items when it is a list, or by setting its nested properties
                // otherwise.
                bool isContent = prop.Attributes.Contains(DesignerSerializationVisibilityAttribute.Content);
                if (isContent)
                {
                    object val = prop.GetValue(instance);
                    if (val is IList)
                    {
                        // Each Item node is converted with the converter for its own type
                        // attribute and appended. Items are added to whatever the list already
                        // holds, so applying the same node twice adds duplicates.
                        foreach (object obj in node.ChildNodes)
                        {
                            XmlNode childNode = (XmlNode)obj;
                            if (childNode.Name.Equals("Item"))
                            {
                                XmlAttribute typeAttr = childNode.Attributes["type"];
                                if (typeAttr == null)
                                {
                                    vErr = "FormSyncLayout: Item has no type attribute";
                                    LogError(new Exception("Item has no type attribute"), vErr);
                                }
                                else
                                {
                                    object item;
                                    Type type = Type.GetType(typeAttr.Value);
                                    if (type == null)
                                    {
                                        vErr = "FormSyncLayout: " + string.Format("Item type {0} could not be found.", typeAttr.Value);
                                        LogError(new Exception(string.Format("Item type {0} could not be found.", typeAttr.Value)), vErr);
                                    }
                                    else if (SyncValue(childNode, TypeDescriptor.GetConverter(type), out item))
                                    {
                                        try
                                        {
                                            if (item != null)
                                            {

                                                ((IList)val).Add(item);
                                            }
                                        }
                                        catch (Exception exc)
                                        {
                                            LogError(exc, string.Format("Item type {0} could not be found.", typeAttr.Value));
                                        }
                                    }
                                }
                            }
                            else
                            {
                                vErr = "FormSyncLayout: " + string.Format("Only Item elements are allowed in collections, not {0} elements.", childNode.Name);
                                LogError(new Exception(string.Format("Only Item elements are allowed in collections, not {0} elements.", childNode.Name)), vErr);
                            }
                        }
                    }
                    else
                    {
                        foreach (object obj in node.ChildNodes)
                        {
                            XmlNode childNode = (XmlNode)obj;
                            if (childNode.Name.Equals("Property"))
                            {
                                // Nested Property nodes are applied to the property's current
                                // value object by recursion.
                                SyncProperty(childNode, val);
                            }
                            else
                            {
                                vErr = "FormSyncLayout: " + string.Format("Only Property elements are allowed in content properties, not {0} elements.", childNode.Name);
                                LogError(new Exception(string.Format("Only Property elements are allowed in content properties, not {0} elements.", childNode.Name)), vErr);
                            }
                        }
                    }
                }
                else
                {

                    object value;
                    if (SyncValue(node, prop.Converter, out value))
                    {
                        try
                        {
                            // The Name property is never assigned, so controls keep the names they
                            // were found or created with. A null value is also skipped, which is
                            // what SyncValue returns for a Property node with no content.
                            if (nameAttr.Value != "Name")
                            {
                                if (value != null)
                                {
                                    try
                                    {

                                        //Convert to Int16, Int32 and Int64
                                        if (prop.PropertyType.FullName == "System.Int16")
                                        {
                                            prop.SetValue(instance, Convert.ToInt16(value));

                                        }
                                        else if (prop.PropertyType.FullName == "System.Int32")
                                        {
                                            prop.SetValue(instance, Convert.ToInt32(value));
                                        }
                                        else if (prop.PropertyType.FullName == "System.Int64")
                                        {
                                            prop.SetValue(instance, Convert.ToInt64(value));
                                        }
                                        else
                                        {
                                            prop.SetValue(instance, value);
                                        }
                                    }
                                    catch (Exception exc)
                                    {
                                        // The setter failure is logged with the property's
                                        // component type, unless the value text is 0 or contains
                                        // one particular library prefix, in which case it is
                                        // silently ignored.
                                        instance = null;
                                        if (value.ToString() == "0" | value.ToString().Contains("C1.Win"))
                                        {

                                        }
                                        else
                                        {
                                            string MyVal = string.Empty;
                                            try
                                            { MyVal = prop.ComponentType.FullName; }
                                            catch (Exception)
                                            { }
                                            LogError(exc, "FormSyncLayout:SetValue: " + MyVal.ToString());
                                        }
                                    }

                                }
                            }
                        }
                        catch (Exception exc)
                        {
                            LogError(exc, exc.Message);
                        }
                    }

                }
            }
        } //Sync Prop


        /// <summary>
        /// Converts the content of a node into a value, using its first child node to decide how.
        /// Text goes through the converter, a Binary element is base64 data, and an
        /// InstanceDescriptor element is rebuilt by invoking a member. The result is false when the
        /// value cannot be produced, so callers skip the assignment.
        /// </summary>
        private bool SyncValue(XmlNode node, TypeConverter converter, out object value)
        {
            try
            {
                foreach (XmlNode childNode in node.ChildNodes)
                {
                    if (childNode.NodeType == XmlNodeType.Text)
                    {
                        // Both branches run the same conversion and fall back to the raw text on
                        // failure. The whole node's InnerText is used, not just the text child.
                        if (node.InnerText == "0.00" | node.InnerText == "0")
                        {
                            try
                            { value = converter.ConvertFromInvariantString(node.InnerText); }
                            catch (Exception)
                            { value = node.InnerText; }
                        }
                        else
                        {
                            // When invariant conversion fails, the raw string is returned as the
                            // value with true. For example, abc on an Int32 property comes back as
                            // the string abc, and the later Convert.ToInt32 call fails and is
                            // logged.
                            try
                            {
                                value = converter.ConvertFromInvariantString(node.InnerText);
                            }
                            catch (Exception)
                            {
                                try
                                {
                                    value = node.InnerText;
                                }
                                catch (Exception)
                                {
                                    value = null;
                                    return false;
                                }
                            }
                        }
                        return true;
                    }
                    else if (childNode.Name.Equals("Binary"))
                    {
                        // The decoded bytes go to the converter only when it converts both from
                        // and to byte arrays. Otherwise they are deserialized with
                        // BinaryFormatter.
                        byte[] bits = Convert.FromBase64String(childNode.InnerText);
                        if (GetConversionSupported(converter, typeof(byte[])))
                        {
                            value = converter.ConvertFrom(null, CultureInfo.InvariantCulture, bits);
                            return true;
                        }
                        else
                        {
                            BinaryFormatter b = new BinaryFormatter();
                            MemoryStream s = new MemoryStream(bits);
                            value = b.Deserialize(s);
                            return true;
                        }
                    }
                    else if (childNode.Name.Equals("InstanceDescriptor"))
                    {
                        value = ReadInstanceDescriptor(childNode);
                        return (value != null);
                    }
                    else
                    {
                        value = null;
                        return false;
                    }
                }
                // A node with no child nodes yields null with success, which callers treat as
                // nothing to set.
                value = null;
                return true;
            }
            catch (Exception ex)
            {
                LogError(ex, ex.Message);
                value = null;
                return false;
            }


        }

        /// <summary>
        /// Requires conversion in both directions, not just from the given type.
        /// </summary>
        private bool GetConversionSupported(TypeConverter converter, Type conversionType)
        {
            return converter.CanConvertFrom(conversionType) && converter.CanConvertTo(conversionType);
        }
        /// <summary>
        /// The member attribute holds a base64, binary-serialized MemberInfo. For methods and
        /// constructors, the Argument children supply the parameters in order, and the member is
        /// invoked through InstanceDescriptor. Nested Property nodes are then applied to the
        /// resulting object.
        /// </summary>
        private object ReadInstanceDescriptor(XmlNode node)
        {
            string vErr;
            XmlAttribute memberAttr = node.Attributes["member"];
            if (memberAttr == null)
            {
                vErr = "FormSyncLayout: No member attribute on instance descriptor";
                LogError(new Exception("No member attribute on instance descriptor"), vErr);
                return null;
            }
            byte[] bits = Convert.FromBase64String(memberAttr.Value);
            BinaryFormatter formatter = new BinaryFormatter();
            MemoryStream s = new MemoryStream(bits);
            MemberInfo member = (MemberInfo)formatter.Deserialize(s);
            object[] arguments = null;
            if (member is MethodBase)
            {
                ParameterInfo[] parameters = ((MethodBase)member).GetParameters();
                arguments = new object[parameters.Length];
                int argnum = 0;

                foreach (XmlNode childNode in node.ChildNodes)
                {
                    if (childNode.Name.Equals("Argument"))
                    {
                        object value;
                        // Each argument is converted with its parameter type's converter. Extra
                        // Argument nodes push the index past the parameter array, and that
                        // exception ends in SyncValue's catch, which logs it.
                        if (!SyncValue(childNode, TypeDescriptor.GetConverter(parameters[argnum].ParameterType), out value))
                        {
                            return null;
                        }
                        arguments[argnum++] = value;
                    }
                }

                // Too few arguments are rejected. For example, a two-parameter constructor with
                // one Argument logs requires 2 arguments, not 1, and returns null.
                if (argnum != parameters.Length)
                {
                    vErr = "FormSyncLayout: " + string.Format("Member {0} requires {1} arguments, not {2}.", member.Name, arguments.Length, argnum);
                    LogError(new Exception(string.Format("Member {0} requires {1} arguments, not {2}.", member.Name, arguments.Length, argnum)), vErr);
                    return null;
                }
            }
            InstanceDescriptor desc = new InstanceDescriptor(member, arguments);
            // For fields and properties, arguments stays null and the member is read directly
            // instead of invoked.
            object obj = desc.Invoke();
            foreach (XmlNode childNode in node.ChildNodes)
            {
                if (childNode.Name.Equals("Property"))
                {
                    SyncProperty(childNode, obj);
                }
            }
            return obj;
        }
        /// <summary>
        /// Drops three known exception messages by exact text. The first one falls through the
        /// empty block, and the other two return, so none of the three is logged. Every other
        /// exception is written with the message prefix and the file name and version of the
        /// assembly that contains AssemblyInfo.
        /// </summary>
        public void LogError(Exception ex, string msgstring)
        {
            if (ex.Message == "TypeConverter cannot convert from System.String.")
            {

            }
            else if (ex.Message == "Control does not support transparent background colors.")
            {
                return;
            }
            else if (ex.Message == "This property is read-only.")
            {
                return;
            }
            else
            {
                // Every logged error rebuilds the AssemblyInfo and preferences fields, replacing
                // the instances the constructor created.
                assemblyinfo = new AssemblyInfo();
                Preferences = new PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + assemblyinfo.Company + "\\" + assemblyinfo.Description + "\\");
                Gallanex.Common.Utilities.LogError.Write(ex, msgstring + ex.Message, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileName, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileVersion.ToString());
            }
        }
    }
}
