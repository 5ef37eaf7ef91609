/*
 * Static helpers on the partial GridExFunctions class that set up Janus GridEX grids for ACT data.
 * They apply one fixed visual style and English filter-operator texts, write the grid layout to a
 * file, and add, duplicate, edit or create root-table columns. GridExColumnAdd appends a
 * placeholder column and passes it straight to GridExColumnEdit, which opens frmSelectColumnEdit
 * on that column and copies the confirmed settings back. GridExColumnCreate looks up a column by a
 * key built from the entity name and alias, creates it if it is absent, and then sets width,
 * format, editor and data type from the ACT field type. Exceptions are caught inside the methods:
 * most go to LogError, the style method discards them, and GridExColumnCreate returns null.
 */
using Gallanex.Common.Utilities;
using Microsoft.VisualBasic;
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Gallanex.Common.GridEx
{
    public partial class GridExFunctions
    {
        /// <summary>
        /// Sets scroll bars, colors, header, selection, focus and filter-row styles, and the
        /// captions of the filter operators. It reads nothing from the grid, so calling it again
        /// gives the same result. Rows, columns and the saved layout are left untouched.
        /// </summary>
        public static void GridExSetDefaultStyleFilters(Janus.Windows.GridEX.GridEX mGridEx)
        {
            // An exception, for example from a null grid, is swallowed with nothing logged, and
            // every property assigned before it stays in place.
            try
            {
                mGridEx.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both;
                mGridEx.RecordNavigator = false;
                mGridEx.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010;
                mGridEx.AlternatingColors = false;
                mGridEx.GridLines = Janus.Windows.GridEX.GridLines.Horizontal;
                mGridEx.ThemedAreas = Janus.Windows.GridEX.ThemedArea.All;
                mGridEx.GroupByBoxFormatStyle.BackColor = Color.FromArgb((int)200, (int)216, (int)235);
                mGridEx.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom;
                mGridEx.OfficeCustomColor = Color.White;
                mGridEx.HeaderFormatStyle.BackColor = Color.White;
                mGridEx.HeaderFormatStyle.BackColorGradient = Color.White;
                mGridEx.HeaderFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None;
                mGridEx.HeaderFormatStyle.Blend = -1F;
                mGridEx.HeaderFormatStyle.BlendGradient = -1F;
                mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb((int)64, (int)64, (int)64);
                mGridEx.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Standard;
                mGridEx.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb((int)200, (int)235, (int)252);
                mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb((int)193, (int)219, (int)252);
                mGridEx.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical;
                mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb((int)0, (int)0, (int)0);
                mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb((int)200, (int)235, (int)252);
                mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb((int)193, (int)219, (int)252);
                mGridEx.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical;
                mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb((int)0, (int)0, (int)0);
                mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb((int)201, (int)217, (int)238);
                mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb((int)255, (int)255, (int)192);
                // These built-in texts replace the grid's own strings for the group-by prompt and
                // for each operator offered in the filter row.
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.GroupByBoxInformation] = "Click here to add a group";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.Select] = " ";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.Contains] = "Contains";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.ContainsData] = "Contains Data";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.DoesNotContain] = "Does Not Contain";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.DoesNotContainData] = "Does Not Contain Data";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.EndsWith] = "Ends With";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.EqualTo] = "Equal to (=)";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.GreaterThan] = "Greater Than";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.GreaterThanOrEqual] = "Greater Than or Equal To";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.LessThan] = "Less Than";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.LessThanOrEqual] = "Less Than or Equal To";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.NotEqual] = "Not Equal to (!=)";

                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.StartsWith] = "Starts With";
                // Group totals appear in a footer under each group, and the total row uses the
                // same fill color as the group-by box above.
                mGridEx.GroupTotals = Janus.Windows.GridEX.GroupTotals.InGroupFooter;
                mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb((int)200, (int)216, (int)235);
                // These Office2003 assignments run after the Flat ones above and replace them for
                // the same areas. Of that earlier block, only CheckBoxStyle keeps its Standard
                // value, and ScrollBarsStyle is set back to Flat just below.
                Janus.Windows.GridEX.VisualStyle vStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                mGridEx.VisualStyleAreas.CardsStyle = vStyle;
                mGridEx.VisualStyleAreas.ControlBorderStyle = vStyle;
                mGridEx.VisualStyleAreas.EditControlsStyle = vStyle;
                mGridEx.VisualStyleAreas.GroupByBoxStyle = vStyle;
                mGridEx.VisualStyleAreas.GroupRowsStyle = vStyle;
                mGridEx.VisualStyleAreas.HeadersStyle = vStyle;
                mGridEx.VisualStyleAreas.TreeGliphsStyle = vStyle;

                mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Flat;
                mGridEx.EmptyRows = false;
            }
            catch (Exception ex)
            { }
        }

        /// <summary>
        /// Writes the grid layout to the path in LayoutName, replacing any file already there.
        /// Nothing is written in Demo mode or when the grid has no root table; in both cases the
        /// call returns without logging anything.
        /// </summary>
        public static void GridExSaveLayouts(string LayoutName, Janus.Windows.GridEX.GridEX mGridEx, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode ApplicationMode)
        {
            try
            {
                if (ApplicationMode == Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Demo)
                {
                    return;//never save anything when in demo mode.
                }
                if (mGridEx.RootTable == null)
                {
                    return;
                }

                // The root table's filter is read before saving and reassigned in the finally
                // block, so the root table leaves this method with the filter condition it had on
                // entry.
                Janus.Windows.GridEX.GridEXFilterCondition mFilter;
                mFilter = (Janus.Windows.GridEX.GridEXFilterCondition)mGridEx.RootTable.FilterCondition;
                // An existing layout at the same path is deleted before the new file is created.
                if (System.IO.File.Exists(LayoutName))
                    System.IO.File.Delete(LayoutName);

                // If SaveLayoutFile throws, the stream is still closed here and the filter is
                // restored.
                FileStream objFS = new FileStream(LayoutName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite);
                // FileShare.ReadWrite lets other handles open the file while SaveLayoutFile writes
                // to it.
                try
                {
                    mGridEx.SaveLayoutFile(objFS);
                }
                finally
                {
                    objFS.Close();
                    mGridEx.RootTable.FilterCondition = mFilter;
                }
                objFS = null;
            }
            catch (System.UnauthorizedAccessException uaex)
            {
                // A permission failure on the path goes to LogError.MessageBox. Any other failure
                // goes to LogError.Write under the label "GridExSaveLayouts-" followed by the
                // layout path.
                LogError.MessageBox(uaex, "GridExSaveLayouts");
            }
            catch (Exception LayoutEx)
            {
                LogError.Write(LayoutEx, "" + "GridExSaveLayouts-" + LayoutName);
            }
        }

        /// <summary>
        /// Appends a blank column to the root table and opens the edit dialog on it. The column is
        /// added before the dialog, so if the dialog is not confirmed the column stays in the grid
        /// with the placeholder values below. A grid with no root table throws at the Add call,
        /// which is logged, and no dialog opens.
        /// </summary>
        public static void GridExColumnAdd(Act.UI.ActApplication HostApplication, Act.Framework.ActFramework HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName sACTDatabasesTypes, Janus.Windows.GridEX.GridEX GridEx, String sEntityName)
        {
            try
            {
                Janus.Windows.GridEX.GridEXColumn mGridEXColumn = new Janus.Windows.GridEX.GridEXColumn();
                mGridEXColumn.Caption = "Untitled";//the column display title
                mGridEXColumn.DataMember = "";
                // A fresh GUID key cannot match any column key already in the table, so several
                // added columns can coexist even with the same caption.
                mGridEXColumn.Key = System.Guid.NewGuid().ToString();
                // Because Tag is not null, GridExColumnEdit skips its descriptor lookup for this
                // column.
                mGridEXColumn.Tag = "TBL_CUSTOM";
                mGridEXColumn.ShowInFieldChooser = true;
                mGridEXColumn.MaxLines = 5;
                mGridEXColumn.Visible = true;
                mGridEXColumn.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.EntireRangeAsOneGroup;
                GridEx.RootTable.Columns.Add(mGridEXColumn);
                GridExColumnEdit(HostApplication, HostFramework, sACTDatabasesTypes, sEntityName, mGridEXColumn);
            }
            catch (Exception ex)
            {
                LogError.Write(ex, "GridExColumnAdd");
            }
        }

        /// <summary>
        /// Copies a chosen set of properties from columnToDup into a new column and appends it to
        /// the root table without opening the edit dialog. Properties not assigned here, such as
        /// Width, ColumnType, TextAlignment, InputMask and CellStyle, keep the defaults of a new
        /// column.
        /// </summary>
        public static void GridExColumnDuplicate(Act.UI.ActApplication HostApplication, Act.Framework.ActFramework HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName sACTDatabasesTypes, String sEntityName, Janus.Windows.GridEX.GridEXColumn columnToDup, Janus.Windows.GridEX.GridEX GridEx)
        {
            try
            {
                Janus.Windows.GridEX.GridEXColumn mGridEXColumn = new Janus.Windows.GridEX.GridEXColumn();
                mGridEXColumn.Caption = columnToDup.Caption;//the column display title
                mGridEXColumn.DataMember = columnToDup.DataMember;
                // The copy gets its own GUID key so it does not collide with the source column.
                // DataMember stays the same, so both columns show the same field.
                mGridEXColumn.Key = System.Guid.NewGuid().ToString();
                // Tag receives the same value, so a field descriptor stored there by
                // GridExColumnEdit carries over and the copy skips that lookup when it is edited.
                mGridEXColumn.Tag = columnToDup.Tag;
                mGridEXColumn.ShowInFieldChooser = columnToDup.ShowInFieldChooser;
                mGridEXColumn.MaxLines = columnToDup.MaxLines;
                mGridEXColumn.Visible = columnToDup.Visible;
                mGridEXColumn.DefaultGroupInterval = columnToDup.DefaultGroupInterval;
                mGridEXColumn.CompareTarget = columnToDup.CompareTarget;
                mGridEXColumn.FormatString = columnToDup.FormatString;
                mGridEXColumn.FilterEditType = columnToDup.FilterEditType;
                mGridEXColumn.FilterRowButtonStyle = columnToDup.FilterRowButtonStyle;
                mGridEXColumn.FilterRowButtonStyle = columnToDup.FilterRowButtonStyle;
                mGridEXColumn.ActAsSelector = columnToDup.ActAsSelector;
                mGridEXColumn.AggregateFunction = columnToDup.AggregateFunction;
                mGridEXColumn.AllowDrag = columnToDup.AllowDrag;
                mGridEXColumn.AllowGroup = columnToDup.AllowGroup;
                mGridEXColumn.AllowRemove = columnToDup.AllowRemove;
                mGridEXColumn.AllowSize = columnToDup.AllowSize;
                mGridEXColumn.AllowSort = columnToDup.AllowSort;
                mGridEXColumn.AutoComplete = columnToDup.AutoComplete;

                GridEx.RootTable.Columns.Add(mGridEXColumn);
            }
            catch (Exception ex)
            {
                // A null columnToDup or a grid with no root table ends here, and no column is
                // added.
                LogError.Write(ex, "GridExColumnDuplicate");
            }
        }

        /// <summary>
        /// Shows frmSelectColumnEdit for one column. Only when the user confirms with OK are the
        /// chosen settings written back onto that column.
        /// </summary>
        public static void GridExColumnEdit(Object HostApplication, Act.Framework.ActFramework HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName sACTDatabasesTypes, String sEntityName, Janus.Windows.GridEX.GridEXColumn column)
        {
            try
            {
                // A column without a Tag gets an ACT field descriptor chosen by the table prefix
                // of its DataMember. The prefix match is case-sensitive; for example,
                // "TBL_COMPANY." resolves through Companies. Any other prefix leaves Tag null. A
                // null DataMember throws at StartsWith and ends the method in the catch before any
                // dialog opens.
                if (column.Tag == null)
                {
                    string dataMember = column.DataMember;
                    if (dataMember.StartsWith("TBL_CONTACT."))
                        column.Tag = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(column.DataMember, HostFramework);
                    else if (dataMember.StartsWith("TBL_COMPANY."))
                        column.Tag = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(column.DataMember, HostFramework);
                    else if (dataMember.StartsWith("TBL_GROUP."))
                        column.Tag = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(column.DataMember, HostFramework);
                    else if (dataMember.StartsWith("TBL_OPPORTUNITY."))
                        column.Tag = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANY(column.DataMember, HostFramework);
                }

                Gallanex.Common.Views.frmSelectColumnEdit mfrmSelectColumnEdit;
                // The form receives the column in its constructor, and again through SetValues by
                // reference along with the entity name, to fill its controls before it is shown.
                mfrmSelectColumnEdit = new Gallanex.Common.Views.frmSelectColumnEdit(HostApplication, HostFramework, column);
                mfrmSelectColumnEdit.SetValues(ref column, sEntityName);
                // On any result other than OK, nothing below changes the column. The form is
                // disposed in both cases.
                if (mfrmSelectColumnEdit.ShowDialog() == DialogResult.OK)
                {
                    column.Caption = mfrmSelectColumnEdit.GetCaption;
                    column.ColumnType = mfrmSelectColumnEdit.GetColumnType;

                    // When chosen, the edit button is shown in every cell. Otherwise the button
                    // style is cleared, but ButtonDisplayMode keeps its previous value.
                    if (mfrmSelectColumnEdit.getDisplayButton)
                    {
                        column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always;
                        column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.EditButton;
                    }
                    else
                    {
                        column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton;
                    }
                    column.DataMember = mfrmSelectColumnEdit.GetDataMember;
                    column.CellStyle.BackColor = mfrmSelectColumnEdit.GetColumColor;
                    column.TextAlignment = mfrmSelectColumnEdit.GetTextAlignment;
                    column.AggregateFunction = mfrmSelectColumnEdit.GetMathSelection;
                    column.HeaderToolTip = mfrmSelectColumnEdit.GetMathField;
                    column.DefaultGroupInterval = mfrmSelectColumnEdit.GetGroupSelection;
                    // Casing comes back as a string. Any value other than Lower, Normal or Upper
                    // leaves CharacterCasing as it was.
                    switch (mfrmSelectColumnEdit.GetCasing)
                    {
                        case "Lower":
                            {
                                column.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower;
                                break;
                            }

                        case "Normal":
                            {
                                column.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal;
                                break;
                            }

                        case "Upper":
                            {
                                column.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
                                break;
                            }

                        default:
                            {
                                break;
                            }
                    }
                    // One format string serves both the cells and the total rows.
                    column.FormatString = mfrmSelectColumnEdit.GetFormatString;
                    column.TotalFormatString = mfrmSelectColumnEdit.GetFormatString;
                    column.InputMask = mfrmSelectColumnEdit.GetInputMask;
                    // HeaderLines belongs to the root table, so the header line count chosen for
                    // this one column applies to every column header in the grid. The step is
                    // skipped while the column is not attached to a grid.
                    if (column.GridEX != null)
                        column.GridEX.RootTable.HeaderLines = mfrmSelectColumnEdit.GetMultiLineCaptionValue;
                    column.MaxLines = mfrmSelectColumnEdit.GetMultiLineValue;
                    // Word wrap is always turned on after OK, so cells can use the MaxLines value
                    // set just above.
                    column.WordWrap = true;
                    column.BoundImageSize = mfrmSelectColumnEdit.GetBoundImageSize;
                }
                mfrmSelectColumnEdit.Dispose();
            }
            catch (Exception ex)
            {
                // Errors are logged under the label EditColumnsDetails rather than the method
                // name.
                LogError.Write(ex, "EditColumnsDetails");
            }
        }

        /// <summary>
        /// Calls the eight-argument overload with UpdateCaption set to false, so an existing column
        /// keeps its caption.
        /// </summary>
        public static Janus.Windows.GridEX.GridEXColumn GridExColumnCreate(Janus.Windows.GridEX.GridEX GridEx, Act.Framework.Database.FieldDataType ACTFieldType, string Entityname, string DataMember, string AliasName, string Caption, bool isVisible)
        {
            return GridExColumnCreate(GridEx, ACTFieldType, Entityname, DataMember, AliasName, Caption, isVisible, false);
        }

        /// <summary>
        /// Returns the root-table column for an ACT field, creating the root table and the column
        /// when they are missing. It returns null if anything throws, for example when Entityname
        /// or DataMember is null. New columns get a width and format from the first switch, and
        /// both new and existing columns then get data type, editor and defaults from the second.
        /// isNewRootTable marks a grid built from nothing; only then do numeric fields get default
        /// Sum totals and images the 100 by 70 size.
        /// </summary>
        public static Janus.Windows.GridEX.GridEXColumn GridExColumnCreate(Janus.Windows.GridEX.GridEX GridEx, Act.Framework.Database.FieldDataType ACTFieldType, string Entityname, string DataMember, string AliasName, string Caption, bool isVisible, bool UpdateCaption)
        {
            try
            {
                Janus.Windows.GridEX.GridEXColumn mGridEXColumn;
                string DataColName = string.Empty;
                // The lookup key is DataMember itself when it already starts with the entity name
                // and a space, compared without case. Otherwise it is the entity name, a space and
                // the alias, with Caption standing in for a missing alias. Example: Entityname
                // "Contact", DataMember "Phone", AliasName null and Caption "Phone" give "Contact
                // Phone", while DataMember "contact Phone" is used as it stands.
                if (DataMember.ToUpper().StartsWith(Entityname.ToUpper() + " "))
                    DataColName = DataMember;
                else
                {
                    // AliasName is replaced for the rest of the method, so the later DataMember
                    // assignments also use Caption when no alias was passed.
                    if (string.IsNullOrEmpty(AliasName))
                        AliasName = Caption;
                    DataColName = Entityname + " " + AliasName;
                }
                // When the entity name and both alias and caption are empty, the key would be a
                // single space. Trimmed to empty, it falls back to DataMember.
                if (Strings.Trim(DataColName) == "")
                    DataColName = DataMember;
                bool isNewRootTable = false;
                if (GridEx.RootTable == null)
                {
                    GridEx.RootTable = new Janus.Windows.GridEX.GridEXTable();
                    isNewRootTable = true;
                }
                // Columns are found by key, so a repeat call with the same names updates the
                // column created earlier instead of adding a second one.
                mGridEXColumn = GridEx.RootTable.Columns[DataColName];
                if (mGridEXColumn == null)
                    mGridEXColumn = GridEx.RootTable.Columns[DataColName];
                if (mGridEXColumn == null)
                {
                    mGridEXColumn = new Janus.Windows.GridEX.GridEXColumn();
                    // Inserting at Columns.Count places the new column last. Its Key is set right
                    // after the insertion.
                    GridEx.RootTable.Columns.Insert(GridEx.RootTable.Columns.Count, mGridEXColumn);
                    mGridEXColumn.Key = DataColName;
                    mGridEXColumn.ShowInFieldChooser = true;
                    // Visibility comes from isVisible only for new columns. An existing column can
                    // only be switched on below, never hidden.
                    mGridEXColumn.Visible = isVisible;

                    // Width and display format depend on the ACT field type. Date types get the
                    // short date pattern "d", Time gets "t", Decimal gets currency "c" and Float
                    // gets "N2". Any type not listed gets width 150.
                    switch (ACTFieldType)
                    {
                        case Act.Framework.Database.FieldDataType.DateTime:
                        case Act.Framework.Database.FieldDataType.Date:
                            {
                                mGridEXColumn.Width = 75;
                                mGridEXColumn.FormatString = "d";
                                break;
                            }
                        // DateTimeSec gets a wider column than Date but the same "d" format.
                        case Act.Framework.Database.FieldDataType.DateTimeSec:
                            {
                                mGridEXColumn.Width = 100;
                                mGridEXColumn.FormatString = "d";
                                break;
                            }

                        case Act.Framework.Database.FieldDataType.Time:
                            {
                                mGridEXColumn.Width = 60;
                                mGridEXColumn.FormatString = "t";
                                break;
                            }

                        case Act.Framework.Database.FieldDataType.PhoneNum:
                            {
                                mGridEXColumn.Width = 60;
                                break;
                            }

                        case Act.Framework.Database.FieldDataType.Decimal:
                            {
                                mGridEXColumn.Width = 60;
                                mGridEXColumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far;
                                mGridEXColumn.FormatString = "c";
                                mGridEXColumn.TotalFormatString = "c";
                                break;
                            }

                        case Act.Framework.Database.FieldDataType.Float:
                            {
                                mGridEXColumn.Width = 60;
                                mGridEXColumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far;
                                mGridEXColumn.FormatString = "N2";
                                mGridEXColumn.TotalFormatString = "N2";
                                break;
                            }
                        case Act.Framework.Database.FieldDataType.Bool:
                            {
                                mGridEXColumn.Width = 65;
                                break;
                            }

                        // Array_Bool check boxes map to Int16 values 0 and 1 rather than to true
                        // and false.
                        case Act.Framework.Database.FieldDataType.Array_Bool:
                            {
                                mGridEXColumn.Width = 65;
                                mGridEXColumn.CheckBoxFalseValue = Convert.ToInt16(0);
                                mGridEXColumn.CheckBoxTrueValue = Convert.ToInt16(1);
                                break;
                            }
                        // Image columns get no width here. They are switched to image display with
                        // sorting turned off at 64 by 64, a size the existing comment below
                        // explains for new root tables.
                        case Act.Framework.Database.FieldDataType.Image:
                            {
                                mGridEXColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Image;
                                mGridEXColumn.AllowSort = false;
                                mGridEXColumn.BoundImageSize = new System.Drawing.Size(64, 64);
                                break;
                            }

                        default:
                            {
                                mGridEXColumn.Width = 150;
                                break;
                            }
                    }
                    // On a freshly created root table, image columns take 100 by 70 here, and the
                    // Image case of the type switch below keeps that size before the method
                    // returns.
                    if (isNewRootTable)
                    {
                        if (ACTFieldType == Act.Framework.Database.FieldDataType.Image)
                            mGridEXColumn.BoundImageSize = new System.Drawing.Size(100, 70);
                    }
                    // A new column always takes the caption passed in. DataMember starts as the
                    // key and is then rebound: to the key when no alias is left, to the bare alias
                    // when Entityname is empty, and otherwise to the entity name, a space and the
                    // alias, so "Contact" with alias "Phone" binds to "Contact Phone".
                    mGridEXColumn.Caption = Caption;
                    mGridEXColumn.DataMember = DataColName;
                    if (string.IsNullOrEmpty(AliasName))
                        mGridEXColumn.DataMember = DataColName;
                    else
                    {
                        if (Entityname == string.Empty)
                            mGridEXColumn.DataMember = AliasName;
                        else
                        {
                            mGridEXColumn.DataMember = Entityname + " " + AliasName;
                        }
                    }
                }
                else
                {
                    // For an existing column, the caption changes only when UpdateCaption is true.
                    if (UpdateCaption)
                        mGridEXColumn.Caption = Caption;
                    // This branch checks AliasName only for null. An alias that already carries
                    // the entity prefix is used unchanged; otherwise the entity name and a space
                    // are put in front, unless Entityname is empty.
                    if (AliasName != null)
                        if (AliasName.ToUpper().StartsWith(Entityname.ToUpper() + " "))
                            mGridEXColumn.DataMember = AliasName;
                        else
                        {
                            if (Entityname == string.Empty)
                                mGridEXColumn.DataMember = AliasName;
                            else
                            {
                                mGridEXColumn.DataMember = Entityname + " " + AliasName;
                            }
                        }
                    else
                    {
                        // With no alias, the same prefix rule is applied to DataMember instead.
                        if (DataMember.ToUpper().StartsWith(Entityname.ToUpper() + " "))
                            mGridEXColumn.DataMember = DataMember;
                        else
                        {
                            if (Entityname == string.Empty)
                                mGridEXColumn.DataMember = DataMember;
                            else
                            {
                                mGridEXColumn.DataMember = Entityname + " " + DataMember;
                            }
                        }
                    }
                    mGridEXColumn.ShowInFieldChooser = true;
                    if (isVisible)
                        mGridEXColumn.Visible = isVisible;
                }
                // Everything from here runs for new and existing columns alike, so an existing
                // column's data type and editor are reset from ACTFieldType on every call.
                mGridEXColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound;
                switch (ACTFieldType)
                {
                    case Act.Framework.Database.FieldDataType.Char:
                    case Act.Framework.Database.FieldDataType.VarChar:
                    case Act.Framework.Database.FieldDataType.Text:
                    case Act.Framework.Database.FieldDataType.NText:
                    case Act.Framework.Database.FieldDataType.Email:
                        {
                            mGridEXColumn.DataTypeCode = TypeCode.String;
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.TextBox;
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.Binary:
                        {
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.TextBox;
                            mGridEXColumn.AllowSort = false;
                            mGridEXColumn.HasValueList = false;
                            mGridEXColumn.DataTypeCode = TypeCode.String;
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.URL:
                    case Act.Framework.Database.FieldDataType.UniqueKey:
                        {
                            mGridEXColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Link;
                            mGridEXColumn.DataTypeCode = TypeCode.String;
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.DateTime:
                    case Act.Framework.Database.FieldDataType.Date:
                        {
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.CalendarCombo;
                            mGridEXColumn.DataTypeCode = TypeCode.DateTime;
                            // The default format is applied only when none is set. A format set
                            // earlier, including one chosen in the edit dialog, survives repeated
                            // calls.
                            if (mGridEXColumn.FormatString.ToString() == string.Empty)
                                mGridEXColumn.FormatString = "d";
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.DateTimeSec:
                        {
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.CalendarCombo;
                            mGridEXColumn.DataTypeCode = TypeCode.DateTime;
                            if (mGridEXColumn.FormatString.ToString() == string.Empty)
                                mGridEXColumn.FormatString = "d";
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.Time:
                        {
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.CalendarCombo;
                            mGridEXColumn.DataTypeCode = TypeCode.DateTime;
                            if (mGridEXColumn.FormatString.ToString() == string.Empty)
                                mGridEXColumn.FormatString = "t";
                            break;
                        }

                    // Decimal and Float keep any existing format together with its alignment. Both
                    // are typed as Decimal.
                    case Act.Framework.Database.FieldDataType.Decimal:
                        {
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.TextBox;
                            if (mGridEXColumn.FormatString.ToString() == string.Empty)
                            {
                                mGridEXColumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far;
                                mGridEXColumn.FormatString = "c";
                                mGridEXColumn.TotalFormatString = "c";
                            }
                            // The Sum default is added only while building a new root table, and
                            // only when no aggregate is set. An aggregate the user cleared on an
                            // existing layout is therefore not turned back on.
                            if (isNewRootTable)
                                if (mGridEXColumn.AggregateFunction == Janus.Windows.GridEX.AggregateFunction.None)
                                    mGridEXColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum;
                            mGridEXColumn.DataTypeCode = TypeCode.Decimal;
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.Float:
                        {
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.TextBox;
                            if (mGridEXColumn.FormatString.ToString() == string.Empty)
                            {
                                mGridEXColumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far;
                                mGridEXColumn.FormatString = "N2";
                                mGridEXColumn.TotalFormatString = "N2";
                            }
                            if (isNewRootTable)
                                if (mGridEXColumn.AggregateFunction == Janus.Windows.GridEX.AggregateFunction.None)
                                    mGridEXColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum;
                            mGridEXColumn.DataTypeCode = TypeCode.Decimal;
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.Integer:
                        {
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.TextBox;
                            mGridEXColumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far;
                            if (isNewRootTable)
                                if (mGridEXColumn.AggregateFunction == Janus.Windows.GridEX.AggregateFunction.None)
                                    mGridEXColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum;
                            mGridEXColumn.DataTypeCode = TypeCode.Int32;
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.Bool:
                        {
                            mGridEXColumn.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox;
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.CheckBox;
                            mGridEXColumn.DataTypeCode = TypeCode.Boolean;
                            break;
                        }

                    // Array_Bool check boxes use Int16 values 0 and 1, while the data type code is
                    // Byte.
                    case Act.Framework.Database.FieldDataType.Array_Bool:
                        {
                            mGridEXColumn.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox;
                            mGridEXColumn.EditType = Janus.Windows.GridEX.EditType.CheckBox;
                            mGridEXColumn.CheckBoxFalseValue = Convert.ToInt16(0);
                            mGridEXColumn.CheckBoxTrueValue = Convert.ToInt16(1);
                            mGridEXColumn.DataTypeCode = TypeCode.Byte;
                            break;
                        }

                    // Phone numbers keep the settings they already have. Field types with no case
                    // in this switch keep their DataTypeCode and EditType unchanged.
                    case Act.Framework.Database.FieldDataType.PhoneNum:
                        {
                            break;
                        }

                    case Act.Framework.Database.FieldDataType.Image:
                        {
                            mGridEXColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Image;
                            mGridEXColumn.AllowSort = false;
                            // For an image column on an existing root table, the size goes back to
                            // 64 by 64 on every call.
                            if (!isNewRootTable)
                                mGridEXColumn.BoundImageSize = new System.Drawing.Size(64, 64);
                            break;
                        }
                }
                return mGridEXColumn;
            }
            catch (Exception ex)
            {
                // Callers receive null on any failure and must check for it before using the
                // column.
                LogError.Write(ex, "ACTData:GridExColumnCreate");
                return null;
            }
        }
    }
}
