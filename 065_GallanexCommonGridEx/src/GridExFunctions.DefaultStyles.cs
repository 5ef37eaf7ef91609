/*
 * Three static methods each apply a fixed look to the Janus GridEX grid passed in. They set visual
 * style, theming, header, selection, focus-cell, filter-row and total-row formatting, and the
 * English captions for the built-in filter texts. The methods share no state and do not call one
 * another, so calling one after another overwrites only the properties the second one sets. Each
 * method wraps its body in a try block whose catch ignores every exception, so a failure stops the
 * remaining assignments and leaves the earlier ones in place with no signal to the caller.
 * GridExSetDefaultStyle also reads the root table's columns to assign Sum totals, so it only
 * affects columns that exist when it is called.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.GridEX;

namespace Gallanex.Common.GridEx
{
    /// <summary>
    /// Holds only static methods and no fields, so it is used without creating an instance.
    /// </summary>
    public class GridExFunctions
    {
        /// <summary>
        /// Applies an Office2007 silver look with column headers hidden, a flat light-grey header
        /// and empty rows filling the space below the data. It does not touch the root table, the
        /// font, grid lines or the total row switch.
        /// </summary>
        public static void GridExSetDefaultStyleAOS(GridEX mGridEx)
        {
            // Any exception thrown by a setter ends the method silently, and the properties
            // assigned before it keep their new values.
            try
            {
                mGridEx.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both;
                // Headers are hidden here, while GridExSetDefaultStyle turns them on for both the
                // grid and its root table.
                mGridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False;
                mGridEx.RecordNavigator = false;
                mGridEx.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                // The eight flags combined here decide which parts of the grid are drawn with the
                // themed renderer; GridExSetDefaultStyle and GridExSetDefaultStyleAbout theme only
                // the group-by box, group headers and scroll bars.
                mGridEx.ThemedAreas = Janus.Windows.GridEX.ThemedArea.Border | Janus.Windows.GridEX.ThemedArea.CheckBox | Janus.Windows.GridEX.ThemedArea.ColumnCaption | Janus.Windows.GridEX.ThemedArea.ControlBorder | Janus.Windows.GridEX.ThemedArea.GroupByBox | Janus.Windows.GridEX.ThemedArea.GroupHeaders | Janus.Windows.GridEX.ThemedArea.Headers | Janus.Windows.GridEX.ThemedArea.ScrollBars;
                mGridEx.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Silver;

                // Header
                mGridEx.HeaderFormatStyle.BackColor = Color.FromArgb(241, 241, 241);
                // Setting the gradient colour equal to the back colour and the mode to None gives
                // the header a solid fill of (241,241,241).
                mGridEx.HeaderFormatStyle.BackColorGradient = Color.FromArgb(241, 241, 241);
                mGridEx.HeaderFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None;
                mGridEx.HeaderFormatStyle.Blend = -1F;
                mGridEx.HeaderFormatStyle.BlendGradient = -1F;
                mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(64, 64, 64);

                //VisualStyleAreas
                mGridEx.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                mGridEx.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                mGridEx.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                mGridEx.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                mGridEx.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                mGridEx.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                mGridEx.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                // Scroll bars use Office2003 while every other area set here uses Office2007.
                mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                mGridEx.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2007;

                //SelectedFormatStyle
                mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(194, 224, 255);
                mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(194, 224, 255);
                mGridEx.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None;
                mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(0, 0, 0);

                //FocusCellFormatStyle
                mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(194, 224, 255);
                // The focused cell gets the same solid (194,224,255) fill and black text as the
                // selected row, so it does not stand out from its row.
                mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(194, 224, 255);
                mGridEx.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None;
                mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0);

                //FilterRowFormatStyle
                mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(201, 217, 238);
                // This replaces the value assigned just above, so the filter row shows
                // (255,255,192).
                mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192);

                //BuildInText
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.NoneAdd] = "Click here to add a group";
                // Empty values display a single space. The filter captions that follow are the
                // same in all three methods, so a caption change has to be made in each of them.
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.EmptyValue] = " ";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterContains] = "Contains";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterContainsData] = "Contains Data";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterDoesNotContain] = "Does Not Contain";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterDoesNotContainData] = "Does Not Contain Data";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterEndsWith] = "Ends With";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterEqualTo] = "Equal to (=)";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterGreaterThan] = "Greater Than";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterGreaterThanOrEqualTo] = "Greater Than or Equal To";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterLessThan] = "Less Than";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterLessThanOrEqualTo] = "Less Than or Equal To";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterNotEqualTo] = "Not Equal to (!=)";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterStartsWith] = "Starts With";

                //TotalRowForm
                mGridEx.GroupTotals = Janus.Windows.GridEX.GroupTotals.Cards;
                // The total row colour is set, but this method never turns the total row on, so
                // whether one appears depends on the grid's existing TotalRow setting.
                mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(200, 216, 235);

                // Only this method leaves empty rows drawn below the data; the other two switch
                // them off.
                mGridEx.EmptyRows = true;
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Applies the general default: Office2010 style, Tahoma 9 regular, grid lines both ways, a
        /// pale header, a gradient selection and a total row fixed at the bottom. It sums visible
        /// numeric columns and shows column headers. It is the only method that touches the root
        /// table, so call it after the grid's columns are in place.
        /// </summary>
        public static void GridExSetDefaultStyle(GridEX mGridEx)
        {
            try
            {
                mGridEx.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both;
                mGridEx.RecordNavigator = false;
                mGridEx.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010;
                // Later steps use RootTable for the group row style, the column loop and the
                // header switch. Without a table, each of those would throw, the catch would
                // swallow it, and every later assignment would be skipped.
                if (mGridEx.RootTable == null)
                    mGridEx.RootTable = new GridEXTable();
                mGridEx.AlternatingColors = false;
                mGridEx.GridLines = Janus.Windows.GridEX.GridLines.Both;
                mGridEx.Font = new Font("Tahoma", 9, FontStyle.Regular);

                // Group rows use the Outlook2007 style with white backgrounds for both group rows
                // and group total rows.
                mGridEx.GroupRowVisualStyle = Janus.Windows.GridEX.GroupRowVisualStyle.Outlook2007;
                mGridEx.GroupTotalRowFormatStyle.BackColor = Color.White;
                mGridEx.RootTable.GroupRowFormatStyle.BackColor = Color.White;
                mGridEx.GroupTotalRowFormatStyle.BackColor = Color.White;

                // Only the group-by box, group headers and scroll bars are themed, so the other
                // areas are drawn with the format styles set below.
                mGridEx.ThemedAreas = ThemedArea.GroupByBox | ThemedArea.GroupHeaders | ThemedArea.ScrollBars;
                mGridEx.GroupByBoxFormatStyle.BackColor = Color.FromArgb(200, 216, 235);
                mGridEx.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Silver;
                mGridEx.OfficeCustomColor = Color.FromArgb(190, 190, 190);

                // Header
                mGridEx.HeaderFormatStyle.BackColor = Color.FromArgb(241, 241, 241);
                mGridEx.HeaderFormatStyle.BackColorGradient = Color.FromArgb(235, 235, 235);
                mGridEx.HeaderFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None;
                mGridEx.HeaderFormatStyle.Blend = -1F;
                mGridEx.HeaderFormatStyle.BlendGradient = -1F;
                mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(64, 64, 64);

                //VisualStyleAreas
                Janus.Windows.GridEX.VisualStyle visualObject = Janus.Windows.GridEX.VisualStyle.Standard;
                // visualObject drives most areas at once. HeadersStyle below is written with the
                // literal Standard, so changing visualObject will not change the header style.
                mGridEx.VisualStyleAreas.CardsStyle = visualObject;
                mGridEx.VisualStyleAreas.ControlBorderStyle = visualObject;
                mGridEx.VisualStyleAreas.EditControlsStyle = visualObject;
                mGridEx.VisualStyleAreas.GroupByBoxStyle = visualObject;
                mGridEx.VisualStyleAreas.GroupRowsStyle = visualObject;
                mGridEx.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Standard;
                mGridEx.VisualStyleAreas.TreeGliphsStyle = visualObject;
                // Check boxes and scroll bars are kept apart from visualObject and use Office2007
                // and Office2003.
                mGridEx.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003;

                //SelectedFormatStyle
                mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(200, 235, 252);
                mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252);
                // Selected rows get a vertical gradient from (200,235,252) to (193,219,252) with
                // black text.
                mGridEx.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical;
                mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(0, 0, 0);

                // The focused cell repeats the selection gradient exactly, so it blends with its
                // selected row.
                mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(200, 235, 252);
                mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252);
                mGridEx.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical;
                mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0);

                mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(201, 217, 238);
                // This replaces the colour assigned just above, so the filter row ends up
                // (255,255,192).
                mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192);

                //BuildInText
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.NoneAdd] = "Click here to add a group";
                // Same captions as the other two methods, including a single space for empty
                // values.
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.EmptyValue] = " ";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterContains] = "Contains";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterContainsData] = "Contains Data";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterDoesNotContain] = "Does Not Contain";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterDoesNotContainData] = "Does Not Contain Data";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterEndsWith] = "Ends With";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterEqualTo] = "Equal to (=)";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterGreaterThan] = "Greater Than";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterGreaterThanOrEqualTo] = "Greater Than or Equal To";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterLessThan] = "Less Than";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterLessThanOrEqualTo] = "Less Than or Equal To";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterNotEqualTo] = "Not Equal to (!=)";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterStartsWith] = "Starts With";

                //TotalRowForm
                mGridEx.GroupTotals = Janus.Windows.GridEX.GroupTotals.Cards;
                mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(221, 255, 221);
                // This replaces the colour assigned just above, so the total row is drawn
                // (255,247,210).
                mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(255, 247, 210);
                // The total row is switched on and pinned to the bottom of the grid, with a flat
                // appearance set next.
                mGridEx.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True;
                mGridEx.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed;
                mGridEx.TotalRowFormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat;
                // Only visible columns whose aggregate is still None are changed; existing
                // aggregates and hidden columns are left alone. For example, a visible Decimal
                // column with None becomes Sum, and a visible Int32 column already set to Average
                // stays Average. A hidden Double column stays None. Columns added after this call
                // get no Sum.
                foreach (GridEXColumn column in mGridEx.RootTable.Columns)
                {
                    if (column.Visible)
                    {
                        if (column.AggregateFunction == Janus.Windows.GridEX.AggregateFunction.None)
                        {
                            // Only Decimal, Double, Int32 and Int64 receive Sum; every other type
                            // code, such as Single, Int16 or String, keeps None.
                            if (column.DataTypeCode == TypeCode.Decimal)
                                column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum;
                            else if (column.DataTypeCode == TypeCode.Double)
                                column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum;
                            else if (column.DataTypeCode == TypeCode.Int32)
                                column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum;
                            else if (column.DataTypeCode == TypeCode.Int64)
                                column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum;
                        }
                    }
                }

                // Empty rows are switched off, unlike in GridExSetDefaultStyleAOS.
                mGridEx.EmptyRows = false;
                // Headers are turned on both on the grid and on its root table.
                mGridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True;
                mGridEx.RootTable.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True;
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Applies a plain look with horizontal grid lines only, a white header on a white custom
        /// colour and Office2003 scroll bars. It sets no font, does not enable the total row and
        /// never reads RootTable, so it runs the same whether or not a root table exists.
        /// </summary>
        public static void GridExSetDefaultStyleAbout(GridEX mGridEx)
        {
            try
            {
                mGridEx.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both;
                mGridEx.RecordNavigator = false;
                mGridEx.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010;
                mGridEx.AlternatingColors = false;
                // Only horizontal lines are drawn, while GridExSetDefaultStyle draws both
                // directions.
                mGridEx.GridLines = Janus.Windows.GridEX.GridLines.Horizontal;
                mGridEx.ThemedAreas = ThemedArea.GroupByBox | ThemedArea.GroupHeaders | ThemedArea.ScrollBars;
                mGridEx.GroupByBoxFormatStyle.BackColor = Color.FromArgb(200, 216, 235);
                mGridEx.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Silver;
                // The custom Office colour and the solid header fill below are both white.
                mGridEx.OfficeCustomColor = Color.White;

                // Header
                mGridEx.HeaderFormatStyle.BackColor = Color.White;
                mGridEx.HeaderFormatStyle.BackColorGradient = Color.White;
                mGridEx.HeaderFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None;
                mGridEx.HeaderFormatStyle.Blend = -1F;
                mGridEx.HeaderFormatStyle.BlendGradient = -1F;
                mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(64, 64, 64);

                //VisualStyleAreas
                mGridEx.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                // Except for CheckBoxStyle and ScrollBarsStyle, the Office2003 values in this
                // block are overwritten at the end of the method, so editing them here has no
                // visible effect.
                mGridEx.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
                mGridEx.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                mGridEx.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                mGridEx.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                mGridEx.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                mGridEx.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003;
                mGridEx.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2003;

                //SelectedFormatStyle
                mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(200, 235, 252);
                mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252);
                mGridEx.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical;
                mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(0, 0, 0);

                //FocusCellFormatStyle
                mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(200, 235, 252);
                mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252);
                mGridEx.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical;
                mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0);

                //FilterRowFormatStyle
                mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(201, 217, 238);
                // This replaces the colour assigned just above, so the filter row ends up
                // (255,255,192).
                mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192);

                //BuildInText
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.NoneAdd] = "Click here to add a group";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.EmptyValue] = " ";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterContains] = "Contains";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterContainsData] = "Contains Data";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterDoesNotContain] = "Does Not Contain";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterDoesNotContainData] = "Does Not Contain Data";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterEndsWith] = "Ends With";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterEqualTo] = "Equal to (=)";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterGreaterThan] = "Greater Than";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterGreaterThanOrEqualTo] = "Greater Than or Equal To";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterLessThan] = "Less Than";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterLessThanOrEqualTo] = "Less Than or Equal To";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterNotEqualTo] = "Not Equal to (!=)";
                mGridEx.BuiltInTexts[Janus.Windows.GridEX.GridEXBuiltInText.FilterStartsWith] = "Starts With";

                //TotalRowForm
                mGridEx.GroupTotals = Janus.Windows.GridEX.GroupTotals.Cards;
                // The total row colour matches the group-by box colour, but this method does not
                // switch the total row on.
                mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(200, 216, 235);

                // This runs last and sets seven areas to MultipleDocument. The effective result is
                // MultipleDocument for those areas, Office2007 check boxes and Office2003 scroll
                // bars.
                Janus.Windows.GridEX.VisualStyle visualObject = Janus.Windows.GridEX.VisualStyle.MultipleDocument;
                mGridEx.VisualStyleAreas.CardsStyle = visualObject;
                mGridEx.VisualStyleAreas.ControlBorderStyle = visualObject;
                mGridEx.VisualStyleAreas.EditControlsStyle = visualObject;
                mGridEx.VisualStyleAreas.GroupByBoxStyle = visualObject;
                mGridEx.VisualStyleAreas.GroupRowsStyle = visualObject;
                mGridEx.VisualStyleAreas.HeadersStyle = visualObject;
                mGridEx.VisualStyleAreas.TreeGliphsStyle = visualObject;
                mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003;

                // Empty rows are switched off, as in GridExSetDefaultStyle.
                mGridEx.EmptyRows = false;
            }
            catch (Exception)
            {
            }
        }
    }
}
