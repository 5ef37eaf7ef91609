/*
 * Keeps a small property panel in step with the selection on a design surface. Assigning comps
 * runs SetValues: an empty or multiple selection disables the panel, and a single control has its
 * binding (table and field), font, colours, tooltip, size and location copied into the editors. It
 * may also open a binding or wizard dialog. Edits in the colour and tooltip editors are written to
 * every control the host surface reports as selected, and IsDirty is raised unless the shared
 * Loading flag is set. The binding handlers, font dialog and Properties button act on the one
 * control stored by SetValues. SetHostFramework supplies the host surface and the framework used
 * for every field lookup.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.ComponentModel.Design;
using Act.Framework;
using Act.Framework.Database;
using Act.Framework.CustomEntities;
using Act.Framework.MutableEntities;
using Act.Framework.Groups;
using Act.Framework.Companies;
using Act.Framework.Contacts;
using Gallanex.Common.Classes;
using CustomSubEntity = Gallanex.Common.Classes.CustomSubEntity;
using Gallanex.Common.Utilities;
using Host;
using Gallanex.Common.Classes.CustomControls;
using static Gallanex.Common.Classes.ACTData;

namespace Gallanex.UI.Designer
{
    public partial class QuickProperties : UserControl
    {
        #region Variables
        /// <summary>
        /// Framework session supplied by SetHostFramework. The field-descriptor lookups, picklist
        /// check and editor dialogs below go through it. Until that call it is null, and those
        /// paths throw into their catch blocks.
        /// </summary>
        Act.Framework.ActFramework HostFramework = null;
        CustomEntityDescriptor EntityDescriptor;
        /// <summary>
        /// Manager for the current custom entity. It is set by SetHostFramework, by the default
        /// branch of PopulatecboFields and by SetValues, and cleared in SetValues when Contact,
        /// Company, Group or Opportunity is bound.
        /// </summary>
        CustomSubEntityManager<CustomSubEntityGallanex> EntityManager;
        /// <summary>
        /// Descriptor of the bound field. SetValues fills it only for Product_Service and custom
        /// entities, and it is cleared for the four standard entities and by SetDataBindingsOFF.
        /// The Properties button treats null as a control with no field.
        /// </summary>
        CustomEntityFieldDescriptor FieldDescriptor;
        /// <summary>
        /// Design-surface host whose GetSelectedControls result receives the colour and tooltip
        /// edits; while it is null those handlers do nothing.
        /// </summary>
        Host.HostControl CurrentDocumentsHostControl = null;

        /// <summary>
        /// The single control being edited, taken from comps[0] when exactly one item is selected.
        /// It keeps its last value when the selection later becomes empty or multiple. The binding,
        /// font and size handlers read and write it directly.
        /// </summary>
        Control control;
        private string _EntityName;
        /// <summary>
        /// Every assignment passes through Strings.ProperCase. Comparisons with literals such as
        /// "Contact" in the switches below therefore see the normalized text, not the raw control
        /// property.
        /// </summary>
        private string EntityName
        {
            get { return _EntityName; }
            set { _EntityName = Strings.ProperCase(value); }
        }

        /// <summary>
        /// Bound field as this panel last recorded it. For Contact, Company, Group and Opportunity
        /// it is a display name; for Product_Service and custom entities it is an alias, as written
        /// by cboFields_SelectedIndexChanged.
        /// </summary>
        private string ACTField;
        private bool ACTBindable;

        /// <summary>
        /// While true, the editor change handlers still push values to the selected controls but
        /// skip raising IsDirty.
        /// </summary>
        public bool Loading = false;

        string FieldNamePrevious;
        #endregion

        private object[] _comps;
        /// <summary>
        /// Assigning the selection here immediately runs SetValues, so this setter is how the panel
        /// is refreshed. It does not compare with the previous value, so reassigning the same array
        /// reloads everything.
        /// </summary>
        public object[] comps
        {
            set
            {
                _comps = value;
                SetValues();
            }
            
            
            get
            {
                return _comps;
            }

    }
        #region Constructors
        public QuickProperties()
        {
            InitializeComponent();
            // Fixes the description pane at 120 pixels, so it has a usable height when lblShowHelp
            // later makes it visible.
            ChangeDescriptionHeight(propertyGrid1, 120);

        }
        /// <summary>
        /// Finds the PropertyGrid's internal child whose type is named DocComment and sets the
        /// private userSized field on its base type to true. The grid then keeps the height
        /// assigned next instead of recomputing it. Only the first matching child is changed. This
        /// relies on internal member names of the framework's PropertyGrid; when GetField finds no
        /// such field it returns null and the SetValue call throws.
        /// </summary>
        private void ChangeDescriptionHeight(PropertyGrid grid, int height)
        {
            if (grid == null)
                throw new ArgumentNullException("grid");
            foreach (Control control in grid.Controls)
                if (control.GetType().Name == "DocComment")
                {
                    FieldInfo fieldInfo = control.GetType().BaseType.GetField("userSized", BindingFlags.Instance | BindingFlags.NonPublic);
                    fieldInfo.SetValue(control, true);
                    control.Height = height;
                    break;
                }
        }
        /// <summary>
        /// Stores the host and framework, normalizes entityname, resolves its entity manager and
        /// then refills both combo boxes. This order matters because PopulatecboTables lists
        /// EntityName first and PopulatecboFields picks its descriptors by it. Any exception is
        /// only logged, leaving the fields assigned before it.
        /// </summary>
        public void SetHostFramework(Host.HostControl CurrentDocumentsHostControl, Act.Framework.ActFramework HostFramework, string entityname)
        {
            try
            {
                this.CurrentDocumentsHostControl = CurrentDocumentsHostControl;
                this.HostFramework = HostFramework;
                this.EntityDescriptor = EntityDescriptor;
                this.EntityName = Strings.ProperCase(entityname);
                EntityManager = CustomSubEntity.GetEntityManager(this.HostFramework, EntityName);
                PopulatecboTables();
                PopulatecboFields();
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "SetHostFramework: " + ex.Message);
            }
        }

        #endregion


        #region Populate comboTables with tables
        /// <summary>
        /// Lists the current entity first, then the four standard entities, and selects the first.
        /// Setting SelectedIndex to 0 raises cboTables_SelectedIndexChanged, but that item is
        /// EntityName itself, so its comparison finds no change. Example: with EntityName "Ticket"
        /// the list is Ticket, Contact, Company, Group, Opportunity with Ticket selected. A
        /// standard entity name appears twice.
        /// </summary>
        private void PopulatecboTables()
        {
            try
            {
                cboTables.Items.Clear();
                cboTables.Items.Add(EntityName);
                cboTables.Items.Add("Contact");
                cboTables.Items.Add("Company");
                cboTables.Items.Add("Group");
                cboTables.Items.Add("Opportunity");
                cboTables.SelectedIndex = 0;
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "PopulatecboTables: " + ex.Message);
            }

        }
        #endregion

        #region Populate comboFields with fields from selected table
        /// <summary>
        /// Rebuilds the field list from the descriptors of the entity named by EntityName. The four
        /// standard entities and Product_Service use their framework managers; any other name is
        /// treated as a custom entity. A single-space item is added before the fields. On an
        /// exception the list keeps that item plus whatever was added before the failure, and the
        /// error is logged.
        /// </summary>
        private void PopulatecboFields()
        {
            cboFields.Items.Clear();
            cboFields.Items.Add(" ");
            try
            {
                switch (EntityName)
                {
                    #region Standard Entities
                    case "Contact":
                        ContactFieldDescriptor[] contactFields = HostFramework.Contacts.GetContactFieldDescriptors();
                        for (int index = 0; index < contactFields.Length; index++)
                        {
                            ContactFieldDescriptor field = contactFields[index];
                            cboFields.Items.Add(field.DisplayName);
                        }
                        break;
                    case "Company":
                        CompanyFieldDescriptor[] fields1 = HostFramework.Companies.GetCompanyFieldDescriptors();
                        for (int index = 0; index < fields1.Length; index++)
                        {
                            CompanyFieldDescriptor field = fields1[index];
                            cboFields.Items.Add(field.DisplayName);
                        }
                        break;
                    case "Group":
                        GroupFieldDescriptor[] GroupFields = HostFramework.Groups.GetGroupFieldDescriptors();
                        for (int index = 0; index < GroupFields.Length; index++)
                        {
                            GroupFieldDescriptor field = GroupFields[index];

                            cboFields.Items.Add(field.DisplayName);
                        }
                        break;
                    case "Opportunity":
                        MutableEntityFieldDescriptor[] Fields = HostFramework.Opportunities.GetMutableEntityFieldDescriptors();
                        for (int index = 0; index < Fields.Length; index++)
                        {
                            MutableEntityFieldDescriptor field = Fields[index];
                            cboFields.Items.Add(field.DisplayName);
                        }
                        break;
                    case "Product_Service":
                        MutableEntityFieldDescriptor[] ProdOppFields = HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors();
                        for (int index = 0; index < ProdOppFields.Length; index++)
                        {
                            // Product descriptors come back as MutableEntityFieldDescriptor and
                            // are cast to CustomEntityFieldDescriptor. Entries without a display
                            // name are skipped, because adding a null item to a ComboBox throws
                            // ArgumentNullException and would abandon the rest of the list.
                            CustomEntityFieldDescriptor field = (CustomEntityFieldDescriptor)ProdOppFields[index];
                            if (field.DisplayName != null)
                                cboFields.Items.Add(field.DisplayName);
                        }
                        break;
                    #endregion

                    #region Custom Entities
                    default:
                        // EntityManager is reassigned here, so picking a custom table in cboTables
                        // also switches the manager used by cboFields_SelectedIndexChanged and by
                        // the Properties and Security buttons.
                        EntityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName);
                        CustomEntityFieldDescriptor[] CustomEntityFields = EntityManager.GetCustomEntityFieldDescriptors();

                        for (int index = 0; index < CustomEntityFields.Length; index++)
                        {
                            CustomEntityFieldDescriptor field = CustomEntityFields[index];

                            cboFields.Items.Add(field.DisplayName);
                        }

                        break;
                        #endregion
                }
                // Sorting is switched on after filling and stays on across later Items.Clear
                // calls, so later additions are inserted in order. Index 0, which
                // cboTables_SelectedIndexChanged selects, is whichever entry sorts first.
                cboFields.Sorted = true;
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "PopulatecboFields: " + ex.Message);
            }

        }
        #endregion

        #region OnTextChanged
        private void uitxtText_TextChanged(object sender, EventArgs e)
        {
            try
            {
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "uitxtText_TextChanged: " + ex.Message);
            }
        }


        /// <summary>
        /// Copies the tooltip text through the Tooltip property descriptor to every control
        /// currently selected on the host surface, not only to the control shown in the panel. A
        /// control without that property gets no value but is still reported through IsDirty. Each
        /// selected item is cast to Control, so a non-control component in the selection ends the
        /// loop in the catch.
        /// </summary>
        private void uitxtToolTip_TextChanged(object sender, EventArgs e)
        {
            try
            {
                if (CurrentDocumentsHostControl != null)
                {

                    object[] comps = CurrentDocumentsHostControl.HostSurface.GetSelectedControls();

                    foreach (Control comp in comps)
                    {
                        // The property is looked up by name through TypeDescriptor, so any control
                        // class that exposes a Tooltip property is handled, whatever its type.
                        PropertyDescriptor ppROPERTYText = TypeDescriptor.GetProperties(comp)["Tooltip"];
                        if (ppROPERTYText != null)
                            ppROPERTYText.SetValue(comp, ((TextBox)sender).Text);

                        // IsDirty is raised once per selected control, with the control as sender
                        // and "ToolTip" as the property name.
                        if (!Loading)
                            IsDirty.Invoke(comp, new PropertyChangedEventArgs("ToolTip"));
                    }
                }
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "uitxtToolTip_TextChanged: " + ex.Message);
            }
        }
        #endregion

        #region OnEnabledChanged
        private void chkEnabled_CheckedChanged(object sender, EventArgs e)
        {
        }
        #endregion

        #region OnVisibleChanged
        private void chkVisible_CheckedChanged(object sender, EventArgs e)
        {
        }
        #endregion

        #region OnFontChanged
        private void uiFontPicker1_FontChanged(object sender, EventArgs e)
        {
            try
            {
                if (CurrentDocumentsHostControl != null)
                {
                    object[] comps = CurrentDocumentsHostControl.HostSurface.GetSelectedControls();

                    foreach (Control comp in comps)
                    {
                        PropertyDescriptor ppFONT = TypeDescriptor.GetProperties(comp)["Font"];
                        if (ppFONT != null) ppFONT.SetValue(comp, ((Control)(Janus.Windows.EditControls.UIFontPicker)sender).Font);

                        if (!Loading)
                            IsDirty.Invoke(comp, new PropertyChangedEventArgs("Font"));
                    }
                }
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "uiFontPicker1_FontChanged: " + ex.Message);
            }
        }

        private void uiFontPicker1_Closed(object sender, EventArgs e)
        {

            try
            {
                if (CurrentDocumentsHostControl != null)
                {
                    object[] comps = CurrentDocumentsHostControl.HostSurface.GetSelectedControls();

                    foreach (Control comp in comps)
                    {
                        comp.Font = new Font(((FontFamily)((Janus.Windows.EditControls.UIFontPicker)sender).SelectedValue).Name, comp.Font.Size);

                        PropertyDescriptor ppFONT = TypeDescriptor.GetProperties(comp)["Font"];
                        if (ppFONT != null) ppFONT.SetValue(comp, new Font(((FontFamily)((Janus.Windows.EditControls.UIFontPicker)sender).SelectedValue).Name, comp.Font.Size));

                        if (!Loading)
                            IsDirty.Invoke(comp, new PropertyChangedEventArgs("Font"));
                    }
                }
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "uiFontPicker1_Closed: " + ex.Message);
            }
        }
        #endregion

        #region OnColorChanged
        /// <summary>
        /// Applies the picker's colour as ForeColor to each selected control through the ForeColor
        /// property descriptor. It then reports the change through IsDirty unless SetValues is
        /// filling the editors.
        /// </summary>
        private void btnForColor_SelectedColorChanged(object sender, EventArgs e)
        {
            try
            {

                if (CurrentDocumentsHostControl != null)
                {
                    object[] comps = CurrentDocumentsHostControl.HostSurface.GetSelectedControls();

                    foreach (Control comp in comps)
                    {
                        PropertyDescriptor ppROPERTYForeColor = TypeDescriptor.GetProperties(comp)["ForeColor"];
                        if (ppROPERTYForeColor != null) ppROPERTYForeColor.SetValue(comp, ((Janus.Windows.EditControls.UIColorButton)sender).SelectedColor);

                        if (!Loading)
                            IsDirty.Invoke(comp, new PropertyChangedEventArgs("ForeColor"));
                    }
                }
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "btnForColor_SelectedColorChanged: " + ex.Message);
            }
        }

        /// <summary>
        /// Same flow as the ForeColor handler, with one substitution. When the chosen colour is
        /// black, a second SetValue replaces it with the fixed colour built from the integer below,
        /// so this editor never leaves black as a back colour.
        /// </summary>
        private void btnBackColor_SelectedColorChanged(object sender, EventArgs e)
        {
            try
            {
                if (CurrentDocumentsHostControl != null)
                {
                    object[] comps = CurrentDocumentsHostControl.HostSurface.GetSelectedControls();

                    foreach (Control comp in comps)
                    {
                        PropertyDescriptor ppROPERTYBackColor = TypeDescriptor.GetProperties(comp)["BackColor"];
                        if (ppROPERTYBackColor != null) ppROPERTYBackColor.SetValue(comp, ((Janus.Windows.EditControls.UIColorButton)sender).SelectedColor);

                        // ToArgb is compared because Color equality also compares names.
                        // Color.Black and Color.FromArgb(255, 0, 0, 0) differ under == but have
                        // the same ARGB value here, so either one triggers the substitution. Black
                        // is also the picker's initial SelectedColor from InitializeComponent.
                        if (((Janus.Windows.EditControls.UIColorButton)sender).SelectedColor.ToArgb() == Color.Black.ToArgb())
                        {
                            if (ppROPERTYBackColor != null) ppROPERTYBackColor.SetValue(comp, Color.FromArgb(-1250856));
                        }
                        if (!Loading)
                            IsDirty.Invoke(comp, new PropertyChangedEventArgs("BackColor"));
                    }
                }
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "btnBackColor_SelectedColorChanged: " + ex.Message);
            }
        }
        #endregion

        #region Paint
        private void chkVisible_Paint(object sender, PaintEventArgs e)
        {
            if (((CheckBox)sender).Checked)
                e.Graphics.DrawImageUnscaled(ImageListVisible.Images[1], 0, 0);
            else
                e.Graphics.DrawImageUnscaled(ImageListVisible.Images[0], 0, 0);
        }
        private void chkDisabled_Paint(object sender, PaintEventArgs e)
        {
            if (((CheckBox)sender).Checked)
                e.Graphics.DrawImageUnscaled(ImageListDisabled.Images[1], 0, 0);
            else
                e.Graphics.DrawImageUnscaled(ImageListDisabled.Images[0], 0, 0);
        }
        private void chkRemovable_Paint(object sender, PaintEventArgs e)
        {
            if (((CheckBox)sender).Checked)
                e.Graphics.DrawImageUnscaled(imageListRemovable.Images[1], 0, 0);
            else
                e.Graphics.DrawImageUnscaled(imageListRemovable.Images[0], 0, 0);
        }
        #endregion

        #region cboTables_SelectedIndexChanged
        /// <summary>
        /// Rebinds the current control to the table the user picks. Example: choosing Company while
        /// EntityName is Ticket sets EntityName to Company and refills the field list with company
        /// fields. It writes Company to the control's EntityName and ACTTable properties, then
        /// selects field index 0, which runs cboFields_SelectedIndexChanged to record that field.
        /// </summary>
        private void cboTables_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // With nothing selected, SelectedItem is null and ToString throws; the catch logs
                // it. The comparison also keeps the re-selection made by PopulatecboTables from
                // rebinding anything.
                if (EntityName != cboTables.SelectedItem.ToString())
                {
                    EntityName = cboTables.SelectedItem.ToString();

                    if (EntityName != null)
                    {
                        PopulatecboFields();

                        // These writes need the control set by SetValues; while control is still
                        // null they throw, and the rest of the rebinding is skipped into the
                        // catch.
                        TypeDescriptor.GetProperties(control)["EntityName"].SetValue(control, cboTables.SelectedItem.ToString());
                        TypeDescriptor.GetProperties(control)["ACTTable"].SetValue(control, cboTables.SelectedItem.ToString());
                        PopulatecboFields();
                        // Selecting index 0 raises cboFields_SelectedIndexChanged, which stores
                        // the first listed entry as the control's ACTField.
                        cboFields.SelectedIndex = 0;
                    }
                }
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "cboTables_SelectedIndexChanged: " + ex.Message);
            }
        }
        #endregion

        #region cboFields_SelectedIndexChanged
        /// <summary>
        /// Records the chosen field in the control's ACTField property. What is stored depends on
        /// EntityName: the alias for Product_Service and custom entities, and the display name as
        /// listed for the four standard entities. Example: picking a custom field whose alias
        /// differs from its display name writes the alias, so the combo text and ACTField then
        /// differ.
        /// </summary>
        private void cboFields_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                switch (EntityName)
                {
                    case "Product_Service":
                        MutableEntityFieldDescriptor FDOpportunityProducts = null;
                        // The combo lists display names, yet the alias lookup runs first, and the
                        // display-name lookup is only a fallback when it finds nothing. If both
                        // return null, reading Alias throws into the catch and nothing is written.
                        FDOpportunityProducts = Products.GetFieldDescriptorByAlias(cboFields.SelectedItem.ToString(), HostFramework.Products.OpportunityProductManager);

                        if (FDOpportunityProducts == null)
                        {
                            FDOpportunityProducts = Products.GetFieldDescriptorByDisplayName(cboFields.SelectedItem.ToString(), HostFramework.Products.OpportunityProductManager);
                        }

                        String Alias = FDOpportunityProducts.Alias;
                        ACTField = Alias;
                        TypeDescriptor.GetProperties(control)["ACTField"].SetValue(control, Alias);
                        break;
                    case "Contact":
                        // This comparison keeps the handler from looping. SetValues sets
                        // cboFields.SelectedItem back to ACTField, which raises this handler
                        // again, and by then the two values match.
                        if (ACTField != cboFields.SelectedItem.ToString())
                        {
                            ACTField = cboFields.SelectedItem.ToString();
                            TypeDescriptor.GetProperties(control)["ACTField"].SetValue(control, cboFields.SelectedItem.ToString());
                            SetValues();
                        }
                        break;
                    case "Company":
                        if (ACTField != cboFields.SelectedItem.ToString())
                        {
                            ACTField = cboFields.SelectedItem.ToString();
                            TypeDescriptor.GetProperties(control)["ACTField"].SetValue(control, cboFields.SelectedItem.ToString());
                            SetValues();
                        }
                        break;
                    case "Group":
                        if (ACTField != cboFields.SelectedItem.ToString())
                        {
                            ACTField = cboFields.SelectedItem.ToString();
                            TypeDescriptor.GetProperties(control)["ACTField"].SetValue(control, cboFields.SelectedItem.ToString());
                            SetValues();
                        }
                        break;
                    case "Opportunity":
                        if (ACTField != cboFields.SelectedItem.ToString())
                        {
                            ACTField = cboFields.SelectedItem.ToString();
                            TypeDescriptor.GetProperties(control)["ACTField"].SetValue(control, cboFields.SelectedItem.ToString());
                            SetValues();
                        }
                        break;

                    #region Custom Entities
                    default:
                        // The lookup accepts whatever text the combo shows. A null descriptor
                        // throws on the Alias read, while the check below only skips a descriptor
                        // whose Alias is null. No SetValues call follows in this branch.
                        String AliasX = ((MutableEntityFieldDescriptor)CustomSubEntity.GetFieldDescriptorByANYString(cboFields.SelectedItem.ToString(), EntityManager)).Alias;
                        if (AliasX != null)
                        {
                            ACTField = AliasX;
                            TypeDescriptor.GetProperties(control)["ACTField"].SetValue(control, AliasX);
                        }
                        break;
                        #endregion
                }

            }
            catch (Exception ex)
            {
                LogError.Write(ex, "cboFields_SelectedIndexChanged: " + ex.Message);
            }
        }

        #endregion

        #region SetValues
        /// <summary>
        /// Reloads the panel from the selection in comps. Nothing happens while this control is
        /// itself in design mode or when comps is null. An empty or multiple selection disables the
        /// panel. Exactly one item has its binding, appearance and geometry loaded into the
        /// editors, may open a binding or wizard dialog, and gets the property grid filtered. The
        /// combo and Properties handlers also call this to refresh after a binding change.
        /// </summary>
        private void SetValues()
        {
            if (this.DesignMode)
            {
                // when on design mode do nothing
            }
            else
            {
                if (comps == null) { return; }
                try
                {

                    // Elements are counted by enumeration, which for an array equals its Length.
                    // Example: two selected controls give a count of 2 and fall to the default
                    // case.
                    int count = 0;
                    foreach (Object o in comps)
                        count += 1;

                    switch (count)
                    {
                        case 0: //nothing selected
                            TurnControlsOff();
                            break;

                        case 1:
                            try
                            {
                                TurnControlsOn();
                                // Loading stays true while the editors are filled from the
                                // control, so the change handlers it triggers (colour, tooltip)
                                // set the values back without raising IsDirty. It is reset to
                                // false at the end of this try block, or in its catch block.
                                Loading = true;
                                // Only the first element is used. The cast requires a Control; an
                                // element of another type throws into the catch below, which
                                // resets Loading.
                                control = (Control)comps[0];

                                // These subscriptions keep the width, height, top and left boxes
                                // in step as the control is resized or moved on the surface.
                                control.SizeChanged += new EventHandler(this.ControlSizeChanged);
                                control.LocationChanged += new EventHandler(this.ControlLocationChanged);

                                // The grid shows the control itself; PropertyGridSetCustoml at the
                                // end of this case limits it to the Custom category.
                                propertyGrid1.SelectedObject = comps[0];

                                // Binding support is detected by the presence of all three
                                // properties, not by type. Any control class exposing ACTField,
                                // EntityName and ACTBindable is treated as bindable; a control
                                // lacking any one goes to the unbound branch below.
                                if (TypeDescriptor.GetProperties(control)["ACTField"] != null && TypeDescriptor.GetProperties(control)["EntityName"] != null && TypeDescriptor.GetProperties(control)["ACTBindable"] != null)
                                {
                                    ACTBindable = (bool)TypeDescriptor.GetProperties(control)["ACTBindable"].GetValue(control);
                                    // The value passes through ProperCase here, so the panel may
                                    // hold a differently cased name than the control's own
                                    // property.
                                    EntityName = TypeDescriptor.GetProperties(control)["EntityName"].GetValue(control).ToString();
                                    ACTField = TypeDescriptor.GetProperties(control)["ACTField"].GetValue(control).ToString();

                                    if (!ACTBindable)
                                    {
                                        SetDataBindingsOFF();
                                    }
                                    else
                                    {
                                        SetDataBindingsON();

                                        EntityName = TypeDescriptor.GetProperties(control)["EntityName"].GetValue(control).ToString();
                                        ACTField = TypeDescriptor.GetProperties(control)["ACTField"].GetValue(control).ToString();
                                        // Default field kind passed to the table-and-field
                                        // selector; a FieldSelector marker can override it.
                                        String TypeOfTablePopUp = "Character";
                                        // ACTField may hold a marker instead of a field name. With
                                        // the DateRangeSelector marker, the field text itself is
                                        // not empty. The selector therefore opens only when
                                        // EntityName equals String.Empty, and it then asks for a
                                        // Character field.
                                        if (ACTField.Contains("NeedtoOpenACT!DateRangeSelector"))
                                        {
                                            if (EntityName == String.Empty || ACTField == String.Empty)
                                            {
                                                EditorSelectTableAndField csfae = new EditorSelectTableAndField(null, this.HostFramework, ACTTableName.eCustomTable, TypeOfTablePopUp, EntityName);
                                                if (csfae.ShowDialog() == DialogResult.OK)
                                                {
                                                    EntityName = csfae.GetEntityName;
                                                    ACTField = csfae.GetFieldName;
                                                }
                                            }
                                        }
                                        else
                                        {
                                            if (ACTField.Contains("NeedtoOpenACT!FieldSelector"))
                                            {
                                                // Worked example: ACTField
                                                // "NeedtoOpenACT!FieldSelector=CustomLookup" gives
                                                // TypeOfTablePopUp "CustomLookup", the text after
                                                // the first '=', and then an empty ACTField. The
                                                // dialog below therefore always opens for this
                                                // marker. Without '=' the kind stays Character.
                                                if (ACTField.IndexOf("=") != -1) { TypeOfTablePopUp = ACTField.Substring(ACTField.IndexOf("=") + 1); }
                                                ACTField = String.Empty;
                                            }
                                            if (EntityName == String.Empty || ACTField == String.Empty)
                                            {
                                                // CustomLookup asks only for a field within the
                                                // current EntityName; any other kind asks for both
                                                // table and field. Cancelling leaves the values
                                                // empty, which turns the bindings off below.
                                                if (TypeOfTablePopUp == "CustomLookup")
                                                {
                                                    EditorSelectFieldAndField csfae = new EditorSelectFieldAndField(null, this.HostFramework, EntityName);
                                                    if (csfae.ShowDialog() == DialogResult.OK)
                                                    {
                                                        ACTField = csfae.GetFieldNameCustom;
                                                    }
                                                }
                                                else
                                                {
                                                    EditorSelectTableAndField csfae = new EditorSelectTableAndField(null, this.HostFramework, ACTTableName.eCustomTable, TypeOfTablePopUp, EntityName);
                                                    if (csfae.ShowDialog() == DialogResult.OK)
                                                    {
                                                        EntityName = csfae.GetEntityName;
                                                        ACTField = csfae.GetFieldName;
                                                    }
                                                }
                                            }
                                        }

                                        // After the dialogs, an empty table or field still means
                                        // unbound, so the binding fields are cleared and the combo
                                        // boxes and buttons disabled.
                                        if (EntityName == String.Empty || ACTField == String.Empty)
                                        {
                                            SetDataBindingsOFF();
                                        }
                                        else
                                        {
                                            FieldNamePrevious = ACTField;

                                            // Both lists are rebuilt for the control's entity
                                            // before selecting. PopulatecboTables already puts
                                            // EntityName at index 0, so the SelectedItem
                                            // assignment keeps that index and raises no table
                                            // change. The field assignment does raise
                                            // cboFields_SelectedIndexChanged when it finds a
                                            // match; for standard entities the ACTField comparison
                                            // there stops it.
                                            PopulatecboTables();
                                            PopulatecboFields();

                                            cboTables.SelectedItem = EntityName;
                                            cboFields.SelectedItem = ACTField;

                                            // Standard entities get no custom manager or
                                            // descriptor, so the Properties button shows its
                                            // message instead of the field editor. Product_Service
                                            // keeps the current manager and looks up its
                                            // descriptor by alias. Any other name loads the custom
                                            // manager and a descriptor matched from whatever text
                                            // ACTField holds.
                                            switch (EntityName)
                                            {
                                                case "Contact":
                                                    EntityManager = null;
                                                    FieldDescriptor = null;
                                                    break;

                                                case "Company":
                                                    EntityManager = null;
                                                    FieldDescriptor = null;
                                                    break;
                                                case "Group":
                                                    EntityManager = null;
                                                    FieldDescriptor = null;
                                                    break;
                                                case "Opportunity":
                                                    EntityManager = null;
                                                    FieldDescriptor = null;
                                                    break;
                                                case "Product_Service":
                                                    FieldDescriptor = Products.GetFieldDescriptorByAlias(ACTField, HostFramework.Products.OpportunityProductManager);
                                                    break;
                                               default:
                                                    EntityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName);
                                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManager);
                                                    break;
                                            }

                                            // An alias that differs from its display name matches
                                            // no listed item. Items.Clear in PopulatecboFields
                                            // left the index at -1, so the descriptor's display
                                            // name is selected instead.
                                            if (cboFields.SelectedIndex == -1)
                                            {
                                                if (FieldDescriptor != null)
                                                {
                                                    cboFields.SelectedItem = FieldDescriptor.DisplayName;
                                                }
                                            }

                                            // The security box only records whether ACTSecurity is
                                            // set: an empty value clears it and any other value
                                            // shows a fixed text. The box itself is hidden in the
                                            // layout.
                                            if (TypeDescriptor.GetProperties(control)["ACTSecurity"] != null)
                                            {
                                                if (TypeDescriptor.GetProperties(control)["ACTSecurity"].GetValue(control).ToString() == String.Empty)
                                                {
                                                    txtSecurity.Text = String.Empty;
                                                }
                                                else
                                                {
                                                    txtSecurity.Text = "Security is ON";
                                                }
                                            }
                                            else
                                            {
                                                txtSecurity.Text = String.Empty;
                                            }

                                            // The font button shows only the family name; size and
                                            // style are changed through the dialog in
                                            // uiBtnSelectFont_Click.
                                            uiBtnSelectFont.Text = control.Font.FontFamily.Name;
                                            control.Font = control.Font;


                                            btnBackColor.SelectedColor = control.BackColor;
                                            btnForeColor.SelectedColor = control.ForeColor;

                                            if (TypeDescriptor.GetProperties(control)["Tooltip"] != null)
                                            {
                                                uitxtToolTip.Text = TypeDescriptor.GetProperties(control)["Tooltip"].GetValue(control).ToString();
                                            }

                                            // The numeric boxes take the control's pixel geometry.
                                            // They sit in a hidden panel, and ControlSizeChanged
                                            // and ControlLocationChanged keep them current
                                            // afterwards.
                                            numWidth.Value = control.Width;
                                            numHeight.Value = control.Height;
                                            numTop.Value = control.Top;
                                            numLeft.Value = control.Left;
                                            txtName.Text = control.Name;
                                        }
                                    }
                                }
                                else
                                {

                                    // Unbound branch: font and colours are still shown, but the
                                    // binding fields are cleared and the binding editors disabled.
                                    uiBtnSelectFont.Text = control.Font.FontFamily.Name;
                                    control.Font = control.Font;
                                    btnBackColor.SelectedColor = control.BackColor;
                                    btnForeColor.SelectedColor = control.ForeColor;

                                    ACTBindable = false;
                                    EntityName = String.Empty;
                                    ACTField = String.Empty;
                                    SetDataBindingsOFF();
                                }

                                //Open an editor prompting the user to select the table and field if the property RunDesignerWizard is on
                                if (TypeDescriptor.GetProperties(control)["RunDesignerWizard"] != null)
                                {
                                    // RunDesignerWizardName is read without a presence check. A
                                    // control exposing RunDesignerWizard must also expose
                                    // RunDesignerWizardName, or this line throws into the catch.
                                    bool RunWizard = (bool)TypeDescriptor.GetProperties(control)["RunDesignerWizard"].GetValue(control);
                                    string RunDesignerWizardName = (String)TypeDescriptor.GetProperties(control)["RunDesignerWizardName"].GetValue(control);

                                        if (RunWizard)
                                        {
                                            // This wizard writes table and field, and clears
                                            // RunDesignerWizard, only on OK. Cancelling therefore
                                            // reopens it the next time the control is selected
                                            // alone.
                                            if (RunDesignerWizardName == "EditorParentChildFields")
                                            {
                                                EditorSelectCustomTableAndField csfae = new EditorSelectCustomTableAndField(this.HostFramework);
                                                if (csfae.ShowDialog() == DialogResult.OK)
                                                {
                                                    TypeDescriptor.GetProperties(control)["ACTTable"].SetValue(control, csfae.GetEntityName.ToString());
                                                    TypeDescriptor.GetProperties(control)["ACTField"].SetValue(control, csfae.GetFieldName.ToString());
                                                    TypeDescriptor.GetProperties(control)["RunDesignerWizard"].SetValue(control, false);
                                                    EntityName = csfae.GetEntityName;
                                                    ACTField = csfae.GetFieldName;
                                                }
                                            }
                                            #region EditorLinkedFields
                                            if (RunDesignerWizardName == "EditorLinkedFields")
                                            {
                                                // The linked-fields editor starts from the control's
                                                // current LinkedFields value. RunDesignerWizard is
                                                // cleared whether or not the user accepts, so this
                                                // wizard runs once unless the flag is set again.
                                                EditorLinkedFields ledt = new EditorLinkedFields(control, "LinkedFields", TypeDescriptor.GetProperties(control)["LinkedFields"].GetValue(control), HostFramework);
                                                if (ledt.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                                                {
                                                    TypeDescriptor.GetProperties(control)["LinkedFields"].SetValue(control, ledt.GetFieldsString().ToString());
                                                }

                                                TypeDescriptor.GetProperties(control)["RunDesignerWizard"].SetValue(control, false);
                                            }
                                            #endregion
                                            #region EditorDropdownCascade
                                            if (RunDesignerWizardName == "EditorDropdownCascade")
                                            {
                                                // On OK the editor's string is stored in
                                                // CascadingFields. One label and one combo box are
                                                // then created inside the control for each entry,
                                                // through IDesignerHost.CreateComponent so they
                                                // become components of the document. Entries are
                                                // split on '|' and ','. Each must contain ':', or
                                                // Substring throws and the catch for this case logs
                                                // it.
                                                EditorDropdownCascade edc = new EditorDropdownCascade(control, "CascadingFields", TypeDescriptor.GetProperties(control)["CascadingFields"].GetValue(control), HostFramework);
                                                if (edc.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                                                {
                                                    TypeDescriptor.GetProperties(control)["CascadingFields"].SetValue(control, edc.GetFieldsString().ToString());

                                                        IDesignerHost dh = CurrentDocumentsHostControl.HostSurface.GetService(typeof(IDesignerHost)) as IDesignerHost;

                                                        // The cast assumes that only PanelCascadeGallanex
                                                        // uses this wizard.
                                                        string ConString = ((PanelCascadeGallanex)control).CascadingFields;

                                                        char[] delims = new char[2];
                                                        delims[0] = '|';
                                                        delims[1] = ',';
                                                        string[] colString = ConString.Split(delims);

                                                        // Row layout: labels sit at x 5, combo boxes at x
                                                        // 105, the first row at y 15 and each later row 30
                                                        // pixels lower. Example:
                                                        // "Region:Country|Country:City" gives rows at y 15
                                                        // and 45 with labels "Country :" and "City :". The
                                                        // panel ends up 320 wide and 105 high (75 + 30).
                                                        int lblLeft = 5, lblTop = 15, lblHight = 30;

                                                        foreach (string col in colString)
                                                        {
                                                            String col2 = col.Substring(col.IndexOf(":") + 1);
                                                            String col1 = col.Substring(0, col.IndexOf(":"));

                                                            // Each name joins a prefix, the field name and the
                                                            // uppercase hex hash of the current time's text.
                                                            Control lbl = (LabelGallanex)dh.CreateComponent(typeof(LabelGallanex), "lblcascade" + col2 + "_" + System.DateTime.Now.ToString().GetHashCode().ToString("x").ToUpper());
                                                            ((LabelGallanex)lbl).Text = col2 + " :";

                                                            lbl.Location = new Point(lblLeft, lblTop);
                                                            lbl.Size = new Size(90, 20);
                                                            ((LabelGallanex)lbl).TextAlign = ContentAlignment.MiddleRight;

                                                            control.Controls.Add(lbl);

                                                            Control cbo = (ComboBoxGallanex)dh.CreateComponent(typeof(ComboBoxGallanex), "cbocascade" + col2 + "_" + System.DateTime.Now.ToString().GetHashCode().ToString("x").ToUpper());

                                                            // Each combo box takes the panel's EntityName, the
                                                            // part before ':' as CascadeField and the part after
                                                            // ':' as ACTField.
                                                            TypeDescriptor.GetProperties(cbo)["EntityName"].SetValue(cbo, TypeDescriptor.GetProperties(control)["EntityName"].GetValue(control));
                                                            TypeDescriptor.GetProperties(cbo)["CascadeField"].SetValue(cbo, col1);
                                                            TypeDescriptor.GetProperties(cbo)["ACTField"].SetValue(cbo, col2);

                                                            cbo.Location = new Point(lblLeft + 100, lblTop);
                                                            cbo.Size = new Size(200, 20);

                                                            control.Controls.Add(cbo);

                                                            lblTop = lblTop + lblHight;
                                                            control.Height = lblTop + 30;
                                                            control.Width = 320;
                                                        }
                                                }

                                                TypeDescriptor.GetProperties(control)["RunDesignerWizard"].SetValue(control, false);
                                            }
                                            #endregion
                                        }
                                    }

                                // Runs for bound and unbound controls alike, after any wizard, so
                                // the grid is filtered to the Custom category in every
                                // single-selection case that reaches this line.
                                PropertyGridSetCustoml(control);

                                Loading = false;
                            }
                            catch (Exception ex)
                            {
                                Loading = false;
                                LogError.Write(ex, "SetValues:case 1" + ex.Message);
                            }
                            break;

                        // Two or more selected items are not edited together; the panel is
                        // disabled as for an empty selection.
                        default:
                            TurnControlsOff();
                            break;
                    }
                }
                catch (Exception ex)
                {
                    LogError.Write(ex, "SetValues: " + ex.Message);
                }

            }
        }

        /// <summary>
        /// Marks the control as unbound in this panel only. It clears the binding fields and
        /// FieldDescriptor, blanks the combos, and disables the combos and the Properties and
        /// Security buttons. The control's own ACTField and EntityName properties keep their
        /// values.
        /// </summary>
        private void SetDataBindingsOFF()
        {
            ACTBindable = false;
            EntityName = String.Empty;
            ACTField = String.Empty;

            FieldDescriptor = null;
            cboTables.SelectedItem = "";
            cboTables.Text = "";
            cboTables.Enabled = false;
            cboFields.SelectedItem = "";
            cboFields.Enabled = false;
            cboFields.Text = "";

            uiBtnProperties.Enabled = false;
            uiBtnSecurity.Enabled = false;
            txtSecurity.Text = string.Empty;
        }

        /// <summary>
        /// Re-enables the binding editors. It leaves EntityName, ACTField and the combo contents
        /// unchanged; SetValues fills them afterwards.
        /// </summary>
        private void SetDataBindingsON()
        {

            cboTables.Enabled = true;
            cboFields.Enabled = true;

            uiBtnProperties.Enabled = true;
            uiBtnSecurity.Enabled = true;
            txtSecurity.Text = string.Empty;
        }

        /// <summary>
        /// Reads the stored control rather than sender; SetValues attaches this handler when a
        /// single control is loaded.
        /// </summary>
        private void ControlSizeChanged(object sender, EventArgs e)
        {
            numWidth.Value = control.Width;
            numHeight.Value = control.Height;
        }

        private void ControlLocationChanged(object sender, EventArgs e)
        {
            numTop.Value = control.Top;
            numLeft.Value = control.Left;
        }

        /// <summary>
        /// Clears the property grid and disables each direct child. InitializeComponent adds only
        /// panel1 to this control, so disabling it greys out every editor inside.
        /// </summary>
        private void TurnControlsOff()
        {
            propertyGrid1.SelectedObjects = null;
            foreach (Control p in this.Controls)
            {
                p.Enabled = false;
            }
        }

        /// <summary>
        /// Re-enables panel1, and with it the editors inside. SetDataBindingsOFF can still disable
        /// the binding editors afterwards.
        /// </summary>
        private void TurnControlsOn()
        {
            foreach (Control p in this.Controls)
            {
                p.Enabled = true;
            }
        }

        #endregion



        #region btnProperties_Clicked
        /// <summary>
        /// This event is called when the user clicks on the properties button
        /// It will bring up a custom properties designer for ACT SubEntities as long as the choosen 
        /// control is bound to a field.
        /// </summary>
        /// <paramref name="sender"/> An System::Object indicates.  
        /// <paramref name="e"/> An EventArgs.  
        private void btnFieldProperties_Click(object sender, EventArgs e)
        {
            // For Contact, Company, Group and Opportunity only a message is shown. Every other
            // name, Product_Service included, goes to the default branch, which needs the
            // FieldDescriptor that SetValues looked up.
            try
            {
                switch (EntityName)
                {
                    case "Contact":
                        MessageBox.Show("Please go to the 'Define Fields' menu to access this field's properties.", "Define Properties", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        break;
                    case "Company":
                        MessageBox.Show("Please go to the 'Define Fields' menu to access this field's properties.", "Define Properties", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        break;
                    case "Group":
                        MessageBox.Show("Please go to the 'Define Fields' menu to access this field's properties.", "Define Properties", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        break;
                    case "Opportunity":
                        MessageBox.Show("Please go to the 'Define Fields' menu to access this field's properties.", "Define Properties", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        break;


                    default:

                        if (FieldDescriptor != null)
                        {
                            // The panel's descriptor is converted to a framework FieldDescriptor
                            // before editing. SetValues then reloads the panel so the changed
                            // field properties appear.
                            FieldDescriptor fdCustomSubEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor);
                            CustomSubEntity.SubEntityFieldEdit(HostFramework, fdCustomSubEntityFieldDescriptor, EntityDescriptor);
                            SetValues();

                            //If there is a picklist bound to this control then replace contol with a dropdown
                            if (HostFramework.PickLists.GetPickList(FieldDescriptor) != null)
                            {
                                // The type is detected from the control's ToString text. Only
                                // TextBoxGallanex is offered the switch to a dropdown.
                                if (comps[0].ToString().Contains("[Gallanex.Common.Classes.CustomControls.TextBoxGallanex]"))
                                {
                                    if (MessageBox.Show("There is a pick list on this field. Do you want to change the text box to a dropdown?", "Define Properties", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) == DialogResult.Yes)
                                    {
                                        // Binding, text, position and size are copied out first,
                                        // because the delete command below removes the text box
                                        // from the surface.
                                        string acFieldc = ((TextBoxGallanex)comps[0]).ACTField;
                                        string entityNamec = ((TextBoxGallanex)comps[0]).EntityName;
                                        string Textc = ((TextBoxGallanex)comps[0]).Text;

                                        int locxc = ((TextBoxGallanex)comps[0]).Location.X;
                                        int locyc = ((TextBoxGallanex)comps[0]).Location.Y;

                                        int hc = ((TextBoxGallanex)comps[0]).Height;
                                        int wc = ((TextBoxGallanex)comps[0]).Width;

                                        IMenuCommandService menuService = CurrentDocumentsHostControl.HostSurface.GetService(typeof(IMenuCommandService)) as IMenuCommandService;
                                        object[] comSelected = CurrentDocumentsHostControl.HostSurface.GetSelectedControls();
                                        Control parentc = ((TextBoxGallanex)comps[0]).Parent;

                                        // Delete acts on the host surface's current selection,
                                        // which at this point is the text box loaded into comps.
                                        menuService.GlobalInvoke(StandardCommands.Delete);

                                        IDesignerHost dh = CurrentDocumentsHostControl.HostSurface.GetService(typeof(IDesignerHost)) as IDesignerHost;
                                        Control new_ctrlc = null;
                                        // The replacement is created through the designer host so
                                        // it becomes a component of the document. It then receives
                                        // the copied geometry and binding and is added to the old
                                        // parent.
                                        new_ctrlc = (Control)dh.CreateComponent(typeof(ComboBoxGallanex));

                                        new_ctrlc.Location = new Point(locxc, locyc);
                                        new_ctrlc.Size = new System.Drawing.Size(wc, hc);

                                        ((ComboBoxGallanex)new_ctrlc).ACTField = acFieldc;
                                        ((ComboBoxGallanex)new_ctrlc).EntityName = entityNamec;
                                        new_ctrlc.Text = Textc;

                                        parentc.Controls.Add(new_ctrlc);
                                        parentc.Invalidate();

                                        ArrayList bbb = new ArrayList();
                                        bbb.Add(new_ctrlc);

                                        // Selecting the new combo box and bringing it to front
                                        // leaves it as the active control above its siblings on
                                        // the surface.
                                        ISelectionService ss = CurrentDocumentsHostControl.HostSurface.GetService(typeof(ISelectionService)) as ISelectionService;
                                        ss.SetSelectedComponents(bbb, SelectionTypes.Click);
                                        menuService.GlobalInvoke(StandardCommands.BringToFront);
                                    }
                                }
                            }
                        }
                        else
                        {
                            // Reached when SetValues stored no descriptor, for example for an
                            // unbound control or field text that matched no custom field.
                            MessageBox.Show("This control is not attached to a field in the custom table '" + EntityName + "'.");
                        }
                        break;
                }

            }
            catch (Exception ex)
            {
                LogError.Write(ex, "btnFieldProperties_Click: " + ex.Message);
            }
        }

        private void uiBtnSecurity_Click(object sender, EventArgs e)
        {
            try
            {
                FieldDescriptor fdCustomSubEntityFieldDescriptor = null;
                // The descriptor is converted in the same way as for the Properties button. There
                // is no check for an unbound control here; any exception from the called methods
                // is logged.
                fdCustomSubEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor);
                CustomSubEntity.SubEntityFieldSecurity(HostFramework, fdCustomSubEntityFieldDescriptor);
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "btnFieldProperties_Click: " + ex.Message);
            }
        }
        #endregion

        #region PropertyGridSetCustoml
        /// <summary>
        /// Limits the property grid to properties marked with CategoryAttribute("Custom"), since
        /// PropertyGrid shows only properties whose attributes match BrowsableAttributes. Only
        /// ArgumentException is caught here.
        /// </summary>
        private void PropertyGridSetCustoml(Control control)
        {

            try
            {
                string tc = "Custom";

                propertyGrid1.BrowsableAttributes = ParseAttributes(ParseTextBoxText(tc));

                propertyGrid1.Refresh();
            }
            catch (ArgumentException ex)
            {
                LogError.Write(ex, "PropertyGridSetCustoml: " + ex.Message);
            }
        }
        /// <summary>
        /// Removes all spaces, then splits on commas. Example: "Custom, Layout" gives ["Custom",
        /// "Layout"]; an empty string gives null.
        /// </summary>
        private string[] ParseTextBoxText(string strAttribute)
        {
            if (strAttribute.Length <= 0)
                return null;
            String strTempAttribute = strAttribute.Replace(" ", "");

            return strTempAttribute.Split(new char[] { ',' });
        }
        /// <summary>
        /// Wraps each name in a CategoryAttribute, so "Custom" yields a collection of one
        /// attribute; null input yields null.
        /// </summary>
        private AttributeCollection ParseAttributes(string[] categorynames)
        {
            if (categorynames == null)
                return null;
            Attribute[] attrs = new Attribute[categorynames.Length];

            for (int i = 0; i < categorynames.Length; i++)
            {
                attrs[i] = new CategoryAttribute(categorynames[i]);
            }
            return new AttributeCollection(attrs);
        }
        #endregion

        /// <summary>
        /// Works on the stored control directly, not through property descriptors, and raises no
        /// IsDirty. The original font and colour are saved because the dialog's Apply button
        /// already changes the control through ApplyFont. Cancelling restores them; OK keeps the
        /// dialog's values.
        /// </summary>
        private void uiBtnSelectFont_Click(object sender, EventArgs e)
        {
            try
            {
                Font ofont = control.Font;
                System.Drawing.Color ocolor = control.ForeColor;

                FontDialog fd = new FontDialog();
                fd.ShowColor = true;
                fd.Color = control.ForeColor;
                fd.Font = control.Font;
                fd.ShowApply = true;
                fd.Apply += new EventHandler(ApplyFont);

                if (fd.ShowDialog() == DialogResult.OK)
                {
                    control.Font = fd.Font;
                    control.ForeColor = fd.Color;
                }
                else
                {
                    control.Font = ofont;
                    control.ForeColor=ocolor;
                }
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "uiBtnSelectFont_Click: " + ex.Message);
            }
        }
        /// <summary>
        /// Apply handler for the font dialog: copies the dialog's current font and colour to the
        /// control at once, while the dialog stays open.
        /// </summary>
        private void ApplyFont(Object o, EventArgs ea)
        {
            try
            {
                control.Font = ((FontDialog)o).Font;
                control.ForeColor=((FontDialog)o).Color;
            }
            catch (Exception x)
            {
                LogError.Write(x, "ApplyFont: " + x.Message);
            }
        }

        /// <summary>
        /// Toggles the grid's description pane, whose height the constructor fixed at 120 pixels.
        /// </summary>
        private void lblShowHelp_Click(object sender, EventArgs e)
        {

            if (propertyGrid1.HelpVisible)
            {
                propertyGrid1.HelpVisible = false;
            }
            else
            {
                propertyGrid1.HelpVisible = true;

            }
        }


        /// <summary>
        /// The picker's Default button sets white, not the AutomaticColor of Color.Empty given in
        /// InitializeComponent.
        /// </summary>
        private void btnBackColor_ColorPicker_AutomaticButtonClick(object sender, EventArgs e)
        {
            btnBackColor.SelectedColor = Color.White;
        }

        /// <summary>
        /// Seeds a standard colour dialog with the current back colour; only OK assigns the chosen
        /// colour to the button.
        /// </summary>
        private void btnBackColor_ColorPicker_MoreColorsButtonClick(object sender, EventArgs e)
        {
            ColorDialog colorDialog = new ColorDialog();

            colorDialog.Color = btnBackColor.SelectedColor;

            // Update the back color if the user clicks OK 
            if (colorDialog.ShowDialog() == DialogResult.OK)
            {
                btnBackColor.SelectedColor = colorDialog.Color;
            }

        }

    }
}
