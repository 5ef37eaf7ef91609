/*
 * Event handlers for the designer window manage a data set of named formulas shown in a grid, and
 * keep a combo box of design-surface components in step with the property grid's selection.
 * Formula edits, deletes and grid cell changes all write the shared oDSMathFunctions data set back
 * to sDSMathFunctionsNameandPath through DesignerPreferences.SaveMathFunctionsDataSet. After a
 * save, the grid is refetched so it shows the changed table. The combo box holds ObjectNamed items
 * that wrap each component. Selection handlers on the combo box and the property grid match those
 * items to components by reference. Toolbar buttons dock the tool panels and forward fixed action
 * names to PerformAction.
 */
using System;
using System.Data;
using System.Windows.Forms;
using Janus.Windows.UI.Dock;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using Gallanex.Common.Utilities.Objects;
using Host;
// using Gallanex.Common.Classes.ACTData.Specialized;  (ACTData is a class of Gallanex.Common.Classes; no folder holds an ACTData.Specialized)
using static Gallanex.Common.Classes.ACTData;

namespace Gallanex.UI.Designer
{
    public partial class DesignerShell : Form
    {
        /// <summary>
        /// Deletes the formula on the grid's current row after a Yes/No confirmation. Any failure,
        /// including a missing or non-row selection, is caught and logged under the method name.
        /// </summary>
        private void UiBtnDelete_Click(object sender, EventArgs e)
        {
            try
            {
                if (MessageBox.Show("Are you sure you want to delete the formula named: " + ((DataRowView)GridEX_Functions.GetRow().DataRow)["Name"] + "?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) == DialogResult.Yes)
                {

                    // Rows.Remove takes the row out of the MathFunctions table. The data set is
                    // then saved and the grid refetched, in that order, so the file and the
                    // display both lose the row.
                    System.Data.DataRow oRowSelected = ((System.Data.DataRowView)GridEX_Functions.GetRow().DataRow).Row;

                   

                    oDSMathFunctions.Tables["MathFunctions"].Rows.Remove(oRowSelected);
                    DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);

                    GridEX_Functions.Refetch();
                }
            }
            catch (System.Exception ex)
            {
                LogError(ex, "UiBtnDelete_Click");
            }
        }

        /// <summary>
        /// Opens the colour dialog seeded with the two current formula background colours from a
        /// new preferences object. The chosen colours are assigned back to that object only when
        /// the dialog returns OK.
        /// </summary>
        private void UiBtnColors_Click(object sender, EventArgs e)
        {
            Gallanex.Common.Classes.Preferences_Impact oPreferences = null;
            oPreferences = new Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\\\Gallanex Impact V5\\\\Gallanex.UI.Toolkit\\", this.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase);

            Gallanex.Common.Toolkit.frmMathFunctionsColor oColorForm = new Gallanex.Common.Toolkit.frmMathFunctionsColor(oPreferences.FormulaResultsActiveBackground, oPreferences.FormulaFieldActiveBackground);
            if (oColorForm.ShowDialog() == DialogResult.OK)
            {
                oPreferences.FormulaResultsActiveBackground = oColorForm.resultColor;
                oPreferences.FormulaFieldActiveBackground=oColorForm.FormulaColor ;
            }

        }

        /// <summary>
        /// Loads every column of the grid's current formula row into the edit dialog. If the user
        /// confirms, it writes the values back to the same row, saves the data set and refetches
        /// the grid. Any exception is logged and leaves the row as it was before the failing step.
        /// </summary>
        private void OpenEditForm()
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;

                Gallanex.Common.Classes.Preferences_Impact oPreferences = null;
                oPreferences = new Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\\\Gallanex Impact V5\\\\Gallanex.UI.Toolkit\\", this.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase);
                // The editor gets no initial object, the host framework, the Templates table, the
                // current entity name, the preferences and a true flag.
                Gallanex.Common.Toolkit.frmMathFunctionEdit objFunctionEdit = new Gallanex.Common.Toolkit.frmMathFunctionEdit((object)null, this.HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.Templates, Entityname, oPreferences, true);

                // Each field is read from the row at GridEX_Functions.Row through a fresh GetRow
                // call. The flag columns are passed to the editor as their string form.
                objFunctionEdit.NameText = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Name"].ToString();

                objFunctionEdit.FormulaText = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Formula"].ToString();
                objFunctionEdit.ResultsFieldText = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ResultField"].ToString();
                objFunctionEdit.OverrideFieldText = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OverRideField"].ToString();
                 objFunctionEdit.isActive = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Active"].ToString();
                objFunctionEdit.isRunonStartup = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["RunonStartup"].ToString();
                objFunctionEdit.isActiveFieldChanged = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ActiveFieldChanged"].ToString();
                objFunctionEdit.isActiveFormClose = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ActiveFormClose"].ToString();
                objFunctionEdit.isActiveFormOpen = ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ActiveFormOpen"].ToString();
                // A DBNull OrderID is not converted, because Convert.ToInt32 would fail on it. In
                // that case the editor keeps whatever OrderID it starts with, and that value is
                // written back on OK.
                if (((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OrderID"] !=System.DBNull.Value)
                {
                    objFunctionEdit.OrderID = Convert.ToInt32(((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OrderID"]);
                }

                
                // Only on OK are the values copied back. ResultField and OverRideField are stored
                // wrapped in square brackets, so a result field text of Total is saved as [Total].
                if (objFunctionEdit.ShowDialog() == DialogResult.OK)
                {
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Name"] = objFunctionEdit.NameText;

                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Formula"] = objFunctionEdit.FormulaText;
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ResultField"] = "[" + objFunctionEdit.ResultsFieldText + "]";
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OverRideField"] = "[" + objFunctionEdit.OverrideFieldText +"]";
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OrderID"] = objFunctionEdit.OrderID;
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Active"] = objFunctionEdit.isActive;
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["RunonStartup"] = objFunctionEdit.isRunonStartup;
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ActiveFieldChanged"] = objFunctionEdit.isActiveFieldChanged ;
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ActiveFormClose"] = objFunctionEdit.isActiveFormClose ;
                    ((DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ActiveFormOpen"] = objFunctionEdit.isActiveFormOpen;

                   
                     DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);

                    // Refetch makes the grid show the row values just written and saved.
                    GridEX_Functions.Refetch();
                }
            }
            catch (System.Exception ex)
            {
                LogError(ex, "OpenEditForm");
            }

        }

        /// <summary>
        /// Double-clicking the formula grid edits the current row through the same path as
        /// OpenEditForm.
        /// </summary>
        private void GridEX_Functions_DoubleClick(object sender, EventArgs e)
        {

            OpenEditForm();            
        }

        /// <summary>
        /// Rebuilds the combo box list from the components on the current document's design
        /// surface. Each item pairs the component with a display name. With no current document,
        /// the list is left empty but still marked sorted.
        /// </summary>
        private void PopulatecboControlsOnDesigner()
        {
            try
            {


                //clear the controls
                this.cboControlsOnDesigner.Items.Clear();
                this.cboControlsOnDesigner.DisplayMember = "text";
                this.cboControlsOnDesigner.ValueMember = "value";

                if (this.CurrentDocumentsHostControl != null)
                {
                    string sDisplayName;
                    foreach (IComponent objComponent in this.CurrentDocumentsHostControl.HostSurface.ComponentContainer.Components)
                    {

                        if (objComponent != null)
                        {
                             // The display name is the component's ToString text up to and
                             // including its last ], with the custom-controls namespace prefix
                             // removed. For example, a text of
                             // Gallanex.Common.Classes.CustomControls.Box [b1] x becomes Box [b1].
                             // A text without ] gives an empty name, because LastIndexOf returns
                             // -1 and the substring length becomes 0. A component with no Site
                             // throws, and the exception stops the loop, so any later components
                             // are not added.
                             sDisplayName = objComponent.Site.Component.ToString().Substring(0, objComponent.Site.Component.ToString().LastIndexOf("]") + 1).Replace("Gallanex.Common.Classes.CustomControls.", "");
                                    this.cboControlsOnDesigner.Items.Add(new ObjectNamed(objComponent,sDisplayName) );
                        }

                    }
                }
                //sort the drop down
                    this.cboControlsOnDesigner.Sorted = true;

            }
            catch (System.Exception ex)
            {

                Gallanex.Common.Utilities.LogError.Write(ex, "PopulatecboControlsOnDesigner");
            }


        }

        private void propertyGrid1_PropertyValueChanged(object sender, EventArgs e)
        {

        }



        /// <summary>
        /// Selects on the design surface the component that is the same object as the chosen combo
        /// item's Value. A null selection makes the cast and Value access throw, and that exception
        /// is logged.
        /// </summary>
        private void cboControlsOnDesigner_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {

                foreach (IComponent objComponent in this.CurrentDocumentsHostControl.HostSurface.ComponentContainer.Components)
                {
                    if (objComponent != null)
                    {
                        if (objComponent == ((ObjectNamed)((ComboBox)sender).SelectedItem).Value)
                            this.CurrentDocumentsHostControl.HostSurface.SetSelectedComponents(objComponent);
                    }
                }

            }
            catch (System.Exception ex)
            {

                Gallanex.Common.Utilities.LogError.Write(ex, "cboControlsOnDesigner_SelectedIndexChanged");
            }


        }

        /// <summary>
        /// Keeps the combo box pointing at the object the property grid shows. When nothing is
        /// chosen, it first picks index 0; with an empty list that throws and is logged. It then
        /// matches items by reference.
        /// </summary>
        private void propertyGrid1_SelectedGridItemChanged(object sender, SelectedGridItemChangedEventArgs e)
        {
            try
            {
                if (cboControlsOnDesigner.SelectedItem == null)
                {
                    cboControlsOnDesigner.SelectedIndex = 0;

                }
                if (((PropertyGrid)sender).SelectedObject != null)
                {
                    foreach (object oItem in this.cboControlsOnDesigner.Items)
                    {
                        ObjectNamed o = (ObjectNamed)oItem;
                        if (o.Value == ((PropertyGrid)sender).SelectedObject)
                            this.cboControlsOnDesigner.SelectedItem = o;
                    }

                    //even after everything the the item in the picklist can be wrong.. populate the picklist, then try again...
                    if (((PropertyGrid)sender).SelectedObject != ((ObjectNamed)cboControlsOnDesigner.SelectedItem).Value)
                    {
                        try
                        {
                            PopulatecboControlsOnDesigner();
                        }
                        catch (System.Exception ex)
                        {

                            LogError(ex, "DesignerShell:PopulatecboControlsOnDesigner");
                        }

                        foreach (object oItem in this.cboControlsOnDesigner.Items)
                        {
                            ObjectNamed o = (ObjectNamed)oItem;
                            if (o.Value == ((PropertyGrid)sender).SelectedObject)
                                this.cboControlsOnDesigner.SelectedItem = o;
                        }
                    }

                }



            }
            catch (System.Exception ex)
            {

                Gallanex.Common.Utilities.LogError.Write(ex, "propertyGrid1_SelectedGridItemChanged");
            }
        }

        /// <summary>
        /// Turns a comma-separated list into names with all spaces removed. For example, "Layout,
        /// Data" gives ["Layout", "Data"], and a trailing comma adds an empty entry. An empty
        /// string gives null rather than an empty array. A null argument throws.
        /// </summary>
        private string[] ParseTextBoxText(string strAttribute)
        {
            if (strAttribute.Length == 0) return null;

            string strArray = strAttribute.Replace(" ", "");
            char[] delimiters = new char[] { ',' };
            return strArray.Split(delimiters);
        }

        /// <summary>
        /// Builds one CategoryAttribute per name, in the same order. A null name array gives null,
        /// so an empty text from ParseTextBoxText passes through as null.
        /// </summary>
        private AttributeCollection ParseAttributes(string[] categorynames)
        {
            if (categorynames == null) return null;

            // Iterate through the attribute names and initialize array
            Attribute[] attributes = new Attribute[categorynames.Length];
            for (int i = 0; i < categorynames.Length; i++)
            {
                attributes[i] = new CategoryAttribute(categorynames[i]);
            }

            AttributeCollection attributeCollection = new AttributeCollection(attributes);
            return attributeCollection;
        }

        /// <summary>
        /// When the grid shows a new object, the handler selects the combo item whose Value is the
        /// object wrapped by the CustomPropertyManager. It also fills the object's EntityDescriptor
        /// property with the shell's EntityDescriptor if that property is still null.
        /// </summary>
        private void propertyGrid1_SelectedObjectsChanged(object sender, EventArgs e)
        {
            try
            {

                if (((PropertyGrid)sender).SelectedObject != null)
                {
                    foreach (ObjectNamed oItem in this.cboControlsOnDesigner.Items)
                    {
                        if (oItem.Value == ((CustomPropertyManager)((PropertyGrid)sender).SelectedObject).Obj)
                            this.cboControlsOnDesigner.SelectedItem = oItem;
                    }
                    // If the selected object is not a CustomPropertyManager, or has no
                    // EntityDescriptor property, the cast or the null property lookup throws. The
                    // empty catch below then swallows the exception, and the EntityDescriptor
                    // property is not set.
                    if (TypeDescriptor.GetProperties(((PropertyGrid)sender).SelectedObject)["EntityDescriptor"].GetValue(((PropertyGrid)sender).SelectedObject) == null)
                    {
                        TypeDescriptor.GetProperties(((PropertyGrid)sender).SelectedObject)["EntityDescriptor"].SetValue(((PropertyGrid)sender).SelectedObject, this.EntityDescriptor);
                    }
                }
            }
            catch (Exception)
            {

                //FOR NOW IGNORE ALL ERRORS AS THIS WOULD ONLY FIRE FOR ENUMERATED TYPES BEING PASSED TO CUSTOM PROPERTY MANAGER
            }

        }

        /// <summary>
        /// Saves the whole formula data set as soon as a grid cell begins updating.
        /// </summary>
        private void GridEX_Functions_UpdatingCell(object sender, Janus.Windows.GridEX.UpdatingCellEventArgs e)
        {
            
                DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);

            
            
        }

        /// <summary>
        /// Saves the data set again once the cell update has completed.
        /// </summary>
        private void GridEX_Functions_CellUpdated(object sender, Janus.Windows.GridEX.ColumnActionEventArgs e)
        {
            
                DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);

        }

        /// <summary>
        /// UpdateData runs before the save, so the pending cell edit reaches the bound data set
        /// before the data set is written to the file.
        /// </summary>
        private void GridEX_Functions_CellValueChanged(object sender, Janus.Windows.GridEX.ColumnActionEventArgs e)
        {
            
            GridEX_Functions.UpdateData();
            DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
        }

               /// <summary>
               /// On load, the handler only sets the panel docking done in SetToolbars. An
               /// exception there reaches this handler uncaught.
               /// </summary>
               private void DesignerShell_Load(object sender, EventArgs e)
        {
                   this.SetToolbars();
        }
       
        /// <summary>
        /// The quick properties panel and propertyGrid1 are both docked Fill. BringToFront
        /// therefore decides which one is visible, and the browsable-attribute filter is then
        /// reapplied.
        /// </summary>
        private void tsProperties_Click(object sender, EventArgs e)
        {
            this.PropertiesQuick1.BringToFront();
            PropertyGrid_SetShowAll();
        }

        private void tsPropertiesNet_Click(object sender, EventArgs e)
        {
            this.propertyGrid1.BringToFront();
            PropertyGrid_SetShowAll();
        }

        /// <summary>
        /// Applies the category filter from strRightOnlyShow to propertyGrid1 and redraws it. With
        /// that string empty, ParseTextBoxText returns null and ParseAttributes returns null. The
        /// grid is therefore given a null BrowsableAttributes value. An ArgumentException from the
        /// grid is shown to the user, and other exceptions propagate.
        /// </summary>
        private void PropertyGrid_SetShowAll()
        {
            try
            {
                string strLeftNotIn = string.Empty;
                string strAssembClass = string.Empty;
                string strRightOnlyShow = string.Empty;
                string strHelpMe = string.Empty;


                this.propertyGrid1.BrowsableAttributes = ParseAttributes(ParseTextBoxText(strRightOnlyShow));
                this.propertyGrid1.Refresh();
               

            }
            catch (ArgumentException exc)
            {
                MessageBox.Show(exc.Message);
            }
        }

        /// <summary>
        /// Toggling the checkbox reapplies the same filter through PropertyGrid_SetShowAll.
        /// </summary>
        private void chkShowAllProperties_CheckedChanged(object sender, EventArgs e)
        {
            PropertyGrid_SetShowAll();
        }

        /// <summary>
        /// Docks each toolbox panel and both property panels with Fill, so each one takes its
        /// container's whole area. Any exception is rethrown to the caller.
        /// </summary>
        private void SetToolbars()
        {
            
            try
            {
               
                this.myToolboxExistingField.Dock = DockStyle.Fill;
                this.myToolboxNewFields.Dock = DockStyle.Fill;
                this.myToolboxChildLists.Dock = DockStyle.Fill;
                this.myToolboxParentLists.Dock = DockStyle.Fill;
                this.myToolboxContainerControls.Dock = DockStyle.Fill;
                this.myToolboxCascadeControls.Dock = DockStyle.Fill;
                this.myToolboxGenericControls.Dock = DockStyle.Fill;
                this.myToolboxSpecializedControls.Dock = DockStyle.Fill;
                this.myToolboxCodeSnippets.Dock = DockStyle.Fill;
                this.PropertiesQuick1.Dock = DockStyle.Fill;
                this.propertyGrid1.Dock = DockStyle.Fill;
            }
            catch (Exception ex)
            {

                throw ex;
            }
            
          
       
 
        }

        /// <summary>
        /// Each alignment button forwards one fixed action name to PerformAction. The name string
        /// is the only thing that differs between these handlers.
        /// </summary>
        private void tsbEditAlignLefts_Click(object sender, EventArgs e)
        {
            PerformAction("AlignLeft");
        }

        private void tsbEditAlignCenters_Click(object sender, EventArgs e)
        {
            PerformAction("AlignVerticalCenters");
        }

        private void tsbEditAlignRights_Click(object sender, EventArgs e)
        {
            PerformAction("AlignRight");
        }

        private void tsbEditAlignTops_Click(object sender, EventArgs e)
        {
            PerformAction("AlignTop");
        }

        private void tsbEditAlignMiddles_Click(object sender, EventArgs e)
        {
            PerformAction("AlignHorizontalCenters");
        }

        private void tsbEditAlignBottoms_Click(object sender, EventArgs e)
        {
            PerformAction("AlignBottom");
        }

        /// <summary>
        /// The sizing buttons pass their action names to PerformAction in the same way.
        /// </summary>
        private void tsbSizeToControlWidth_Click(object sender, EventArgs e)
        {
            PerformAction("SizeToControlWidth");
        }

        private void tsbSizeToControlHeight_Click(object sender, EventArgs e)
        {
            PerformAction("SizeToControlHeight");
        }

        private void tsbSizeToControl_Click(object sender, EventArgs e)
        {
            PerformAction("SizeToControl");
        }

        /// <summary>
        /// The horizontal spacing buttons pass equal, increase, decrease and concatenate action
        /// names to PerformAction.
        /// </summary>
        private void tsbHorizSpaceMakeEqual_Click(object sender, EventArgs e)
        {
            PerformAction("HorizSpaceMakeEqual");
        }

        private void tsbHorizSpaceIncrease_Click(object sender, EventArgs e)
        {
            PerformAction("HorizSpaceIncrease");
        }

        private void tsbHorizSpaceDecrease_Click(object sender, EventArgs e)
        {
            PerformAction("HorizSpaceDecrease");
        }

        private void tsbHorizSpaceConcatenate_Click(object sender, EventArgs e)
        {
            PerformAction("HorizSpaceConcatenate");
        }

        /// <summary>
        /// The vertical spacing buttons mirror the horizontal ones with Vert-prefixed action names.
        /// </summary>
        private void tsbVertSpaceMakeEqual_Click(object sender, EventArgs e)
        {
            PerformAction("VertSpaceMakeEqual");
        }

        private void tsbVertSpaceIncrease_Click(object sender, EventArgs e)
        {
            PerformAction("VertSpaceIncrease");
        }

        private void tsbVertSpaceDecrease_Click(object sender, EventArgs e)
        {
            PerformAction("VertSpaceDecrease");
        }

        private void tsbVertSpaceConcatenate_Click(object sender, EventArgs e)
        {
            PerformAction("VertSpaceConcatenate");
        }

        /// <summary>
        /// The centring buttons pass CenterVertically and CenterHorizontally to PerformAction.
        /// </summary>
        private void tsbCenterVertically_Click(object sender, EventArgs e)
        {
            PerformAction("CenterVertically");
        }

        private void tsbCenterHorizontally_Click(object sender, EventArgs e)
        {
            PerformAction("CenterHorizontally");
        }

        /// <summary>
        /// The z-order and tab-order buttons also only forward an action name to PerformAction.
        /// </summary>
        private void tsbBringToFront_Click(object sender, EventArgs e)
        {
            PerformAction("BringToFront");
        }

        private void tsbSendToBack_Click(object sender, EventArgs e)
        {
            PerformAction("SendToBack");
        }

        private void tsbSendTabOrder_Click(object sender, EventArgs e)
        {
            PerformAction("TabOrder");
        }
    }
}
