/*
 * Loads a saved Janus GridEX layout from disk and prepares the grid for use: it restyles the grid,
 * adjusts its columns and adds an edit-button column in one plugin mode. Once the host framework
 * is logged on, it also loads field descriptors. The shorter GridExLoadLayouts overloads fill in
 * empty strings, -1, null, false and the ImpactV5 style, then pass control down to the
 * ten-argument overload, which does the work. A damaged layout file can be rebuilt from a factory
 * layout and saved back over the broken file. Filter-editor operator captions can also be set
 * here. Most failures are logged through LogError or shown in a message box and are not rethrown.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using System.Xml;
using System.Web.UI;
using Janus.Windows.GridEX;
using Janus.Windows.GridEX.EditControls;
using Janus.Windows.FilterEditor;
using Gallanex.Common.Classes;
using Gallanex.Common.Utilities;

namespace Gallanex.Common.GridEx
{
    public partial class GridExFunctions
    {
        /// <summary>
        /// Row tags indented with three tabs and ending in CRLF, so rows line up inside a table
        /// element.
        /// </summary>
        private const string OpenRow = "\t\t\t<TR>\r\n";
        private const string CloseRow = "\t\t\t</TR>\r\n";

        /// <summary>
        /// Captions are set only while the editor has no FilterCondition, so an editor already
        /// holding a condition keeps its current texts; any exception is logged and not rethrown.
        /// </summary>
        public static void SetDefaultFilterEditor(Janus.Windows.FilterEditor.FilterEditor filterEditor)
        {

            try
            {
                // Set the custom text.
                if (filterEditor.FilterCondition == null)
                {
                    filterEditor.BuiltInTextList[BuiltInText.Contains] = "Contains";
                    filterEditor.BuiltInTextList[BuiltInText.ContainData] = "Contains Data";

                    filterEditor.BuiltInTextList[BuiltInText.DoesNotContain] = "Does Not Contain";
                    filterEditor.BuiltInTextList[BuiltInText.DoesNotContainData] = "Does Not Contain Data";
                    filterEditor.BuiltInTextList[BuiltInText.EndsWith] = "Ends With";
                    filterEditor.BuiltInTextList[BuiltInText.EqualTo] = "Equal to (=)";
                    filterEditor.BuiltInTextList[BuiltInText.GreaterThan] = "Greater Than";
                    filterEditor.BuiltInTextList[BuiltInText.GreaterThanOrEqualTo] = "Greater Than or Equal To";
                    filterEditor.BuiltInTextList[BuiltInText.LessThan] = "Less Than";
                    filterEditor.BuiltInTextList[BuiltInText.LessThanOrEqualTo] = "Less Than or Equal To";
                    filterEditor.BuiltInTextList[BuiltInText.NotEqualTo] = "Not Equal to (!=)";
                    filterEditor.BuiltInTextList[BuiltInText.StartsWith] = "Starts With";
                }


            }
            catch (Exception ex)
            {
                LogError.Write(ex, "SetDefaultFilterEditor");
            }
        }

        public static void GridExLoadLayouts(string LayoutName, string LayoutNameFactory, Janus.Windows.GridEX.GridEX mGridEx,
            Act.Framework.ActFramework HostFramework, GridExFunctions.DefaultStyleType DefaultStyleType)
        {
            // Passes -1 as the database type, so the column key removed later is "-1 EDIT", and
            // passes no entity manager.
            GridExLoadLayouts(LayoutName, LayoutNameFactory, mGridEx, HostFramework, string.Empty, -1, null, false, DefaultStyleType, false);
        }

        public static void GridExLoadLayouts(string LayoutName, string LayoutNameFactory, Janus.Windows.GridEX.GridEX mGridEx,
            Act.Framework.ActFramework HostFramework)
        {
            // The null literal binds to the typed CustomSubEntityManager overload, which is more
            // specific than object, so this call reaches the overload below and not the object
            // one.
            GridExLoadLayouts(LayoutName, LayoutNameFactory, mGridEx, HostFramework, string.Empty, -1, null);
        }

        public static void GridExLoadLayouts(string LayoutFileName, string LayoutNameFactory, Janus.Windows.GridEX.GridEX mGridEx,
            Act.Framework.ActFramework HostFramework, string sDataMembers, object ACTDatabasesType, object EntityManager)
        {
            // A non-null EntityManager of any other type makes this cast throw
            // InvalidCastException; null passes through unchanged.
            GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, (Act.Framework.CustomEntities.CustomSubEntityManager<CustomSubEntityGallanex>)EntityManager);
        }


        public static void GridExLoadLayouts(string LayoutFileName, string LayoutNameFactory, Janus.Windows.GridEX.GridEX mGridEx,
            Act.Framework.ActFramework HostFramework, string sDataMembers, object ACTDatabasesType, Act.Framework.CustomEntities.CustomSubEntityManager<CustomSubEntityGallanex> EntityManager)
        {
            GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, EntityManager, false, false);
        }

        public static void GridExLoadLayouts(string LayoutFileName, string LayoutNameFactory, Janus.Windows.GridEX.GridEX mGridEx,
            Act.Framework.ActFramework HostFramework, string sDataMembers, object ACTDatabasesType, Act.Framework.CustomEntities.CustomSubEntityManager<CustomSubEntityGallanex> EntityManager,
            bool VirtualMode, bool MakeMobile)
        {
            // Style is fixed to ImpactV5 on this path.
            GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, EntityManager, false, GridExFunctions.DefaultStyleType.ImpactV5, MakeMobile);
        }

        public static void GridExLoadLayouts(string LayoutFileName, string LayoutNameFactory, Janus.Windows.GridEX.GridEX mGridEx,
            Act.Framework.ActFramework HostFramework, string sDataMembers, object ACTDatabasesType, Act.Framework.CustomEntities.CustomSubEntityManager<CustomSubEntityGallanex> EntityManager,
            bool VirtualMode, GridExFunctions.DefaultStyleType DefaultStyleType, bool MakeMobile)
        {
            // When EntityManager is null, this literal text is the entity name passed to
            // GridExLoadFieldDescriptors.
            string sEntityFormDBName = "EntityManager.ManagedEntity.Name.ToUpper";

            try
            {
                // When the file does not exist, nothing happens: the grid is not touched and no
                // descriptors are loaded.
                if (File.Exists(LayoutFileName))
                {
                    try
                    {

                        // The grid is unbound before the layout loads, and nothing in this method
                        // binds it again.
                        mGridEx.DataSource = null;
                        // FileShare.Read lets other readers open the file meanwhile; the using
                        // block closes the stream whether the load succeeds or throws.
                        using (FileStream stream = new FileStream(LayoutFileName, FileMode.Open, FileAccess.Read, FileShare.Read))
                        {
                            mGridEx.LoadLayoutFile(stream);
                        }


                        // With ACTDatabasesType -1 the key is "-1 EDIT". A null ACTDatabasesType
                        // throws here, and the catch below only logs it, which skips the column
                        // tweaks.
                        string sEDIT = $"{ACTDatabasesType.ToString()} EDIT";
                        if (mGridEx.RootTable.Columns[sEDIT] != null) mGridEx.RootTable.Columns.Remove(sEDIT);

                        // Header font is copied from the row font before the default style runs,
                        // so a style method may still override it.
                        mGridEx.HeaderFormatStyle.Font = mGridEx.RowFormatStyle.Font;

                        // Any style value other than ImpactV5 or ImpactAOS leaves the styling
                        // exactly as the layout file set it.
                        switch (DefaultStyleType)
                        {
                            case GridExFunctions.DefaultStyleType.ImpactV5:
                                GridExSetDefaultStyle(mGridEx);
                                break;
                            case GridExFunctions.DefaultStyleType.ImpactAOS:

                                GridExSetDefaultStyleAOS(mGridEx);
                                break;
                            default:
                                // Nothing
                                break;
                        }

                        // Only visible columns get the operator drop-down and the format swap. A
                        // column stored as "G2" ends with "N2" for both cell and total formats;
                        // any other format string is left unchanged.
                        foreach (GridEXColumn oCol in mGridEx.RootTable.Columns)
                        {
                            if (oCol.Visible)
                            {
                                oCol.FilterRowButtonStyle = FilterRowButtonStyle.ConditionOperatorDropDown;
                                if (oCol.FormatString == "G") { oCol.FormatString = "N"; oCol.TotalFormatString = "N"; }
                                if (oCol.FormatString == "G2") { oCol.FormatString = "N2"; oCol.TotalFormatString = "N2"; }
                            }
                        }


                    }
                    catch (XmlException Ex1)
                    {
                        if (!string.IsNullOrEmpty(LayoutNameFactory))
                            if (MessageBox.Show("This layout file is damaged : " + LayoutFileName.Substring(LayoutFileName.LastIndexOf("\\") + 1) + "\r" +
                                LayoutFileName + "\r\rClick 'OK' to recreate this layout", "Grid Layout",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning) == DialogResult.OK)
                            {
                                // Passing an empty factory name stops this call from prompting
                                // again if the factory layout is damaged too, and the result is
                                // then saved over the damaged file.
                                GridExLoadLayouts(LayoutNameFactory, string.Empty, mGridEx, HostFramework);
                                GridExSaveLayouts(LayoutFileName, mGridEx);
                            }
                    }
                    catch (UnauthorizedAccessException Ex2)
                    {

                        // Access and I/O errors are shown to the user, while any other exception
                        // from the load block is only logged.
                        MessageBox.Show(Ex2.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                    catch (IOException Ex3)
                    {

                        MessageBox.Show(Ex3.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                    catch (Exception ex)
                    {
                        LogError.Write(ex, "GridExLoadLayouts-" + LayoutFileName);
                    }

                    // Runs even when the layout load failed, so the mobile column is added to
                    // whatever columns the grid currently has.
                    try
                    {

                        // The choice rests on the global CommonPlugin.PluginMode.
                        if (CommonPlugin.PluginMode == GallanexEnumorators.PluginMode.DmsMobile)
                        {
                            GridEXColumn colEditMobile = mGridEx.RootTable.Columns["EDIT_MOBILE"];
                            // A new column made here is added to RootTable.Columns when the
                            // loaded layout has no "EDIT_MOBILE" column.
                            if (colEditMobile == null) { colEditMobile = new GridEXColumn(); mGridEx.RootTable.Columns.Add(colEditMobile); }
                            colEditMobile.Caption = "";
                            colEditMobile.DataMember = "";
                            colEditMobile.Key = "EDIT_MOBILE";
                            colEditMobile.Tag = "EDIT_MOBILE";
                            colEditMobile.ShowInFieldChooser = false;

                            colEditMobile.MaxLines = 2;

                            colEditMobile.Visible = true;
                            colEditMobile.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always;
                            colEditMobile.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.TextAndImage;
                            colEditMobile.ButtonText = "Edit";
                            // This replaces the string Tag set above, so the column ends up tagged
                            // with a FieldDescriptor, while its Key stays "EDIT_MOBILE".
                            colEditMobile.Tag = new Act.Framework.Database.FieldDescriptor("ACTION_EDIT_MOBILE", "ACTION_EDIT_MOBILE", Act.Framework.RecordType.TableDataField, Act.Framework.Database.FieldDataType.DateTime);
                            colEditMobile.ButtonImage = null;
                        }



                    }
                    catch (Exception ex)
                    {
                        LogError.Write(ex, "GridExLoadLayouts:EditMobile");
                    }


                    sEntityFormDBName = "EntityManager.ManagedEntity.Name.ToUpper";
                    if (EntityManager != null)
                    {
                        // A managed entity named "Orders" gives "ORDERS".
                        sEntityFormDBName = EntityManager.ManagedEntity.Name.ToUpper();
                    }

                    // Makes sure a root table exists before its format conditions and tag are
                    // written.
                    if (mGridEx.RootTable == null) { mGridEx.RootTable = new GridEXTable(); }

                    mGridEx.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight;
                    mGridEx.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection;


                    // Format conditions stored in the layout are dropped, and the root table is
                    // tagged with the fixed text "ImpactV6|".
                    mGridEx.RootTable.FormatConditions.Clear();
                    mGridEx.RootTable.Tag = "ImpactV6|";

                    // When not logged on, the grid keeps its layout and settings but gets no field
                    // descriptors.
                    if (HostFramework.IsLoggedOn == false)
                        return;

                    // Descriptors are loaded last, after the columns, style and root table are
                    // final.
                    GridExLoadFieldDescriptors(mGridEx, HostFramework, sEntityFormDBName, EntityManager); // SetUp
                }
            }
            catch (Exception ex)
            {
                // Catches anything the inner handlers let through, such as failures in selection
                // setup or descriptor loading, and only logs it.
                LogError.Write(ex, "GridExLoadLayouts:FileStream");
            }
        }

    }
}
