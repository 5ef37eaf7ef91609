/*
 * Builds DevExpress XtraReports layouts from an AiReportResult and copies the host application's
 * current record context onto an XtraReportAi. CreateAiReport runs the build in a fixed order:
 * per-thread styles, the title label, the parent bands, one DetailReportBand per child query,
 * parent header and detail tables with sorting and nested groups, then a grand-totals footer.
 * Every column goes through GetOrLoadMeta, which looks up the column's expression in the AI select
 * list. An aggregate or aliased expression gets an inferred type; any other column is looked up in
 * host field metadata, trying a chain of tables. The resulting type, length and precision set
 * column weights, header text and display formats.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using DevExpress.XtraReports.UI;

namespace Gallanex.AI.Reports
{
    /// <summary>
    /// Holds no state except the per-thread style fields near the end. Every builder changes the
    /// report passed to it in place, adding or replacing bands, controls and styles.
    /// </summary>
    public static class ReportHelpers
    {
        /// <summary>
        /// Returns at once when either argument is null. Each entity has its own try block. A
        /// failure while reading, for example, the company list therefore resets only
        /// CurrentCompanyID to null and its lookup list to empty, and the contact, opportunity and
        /// group values are still assigned.
        /// </summary>
        public static void AttachCurrentContext(XtraReportAi report, Act.UI.ActApplication hostApp)
        {
            if (report == null || hostApp == null)
                return;

            Act.UI.ActApplicationState state = hostApp.ApplicationState;

            // Scope is null when the report has no AiResult. Every entity test below then fails
            // its null-conditional check, and each lookup list takes its non-selected path.
            ScopeDefinition scope = report.AiResult?.Scope;

            // -------------------------------------------------
            // CONTACT
            // -------------------------------------------------
            try
            {
                report.CurrentContactID = state.CurrentContact?.ID;

                // Unlike the other three entities, the contact lookup list is assigned only when
                // the scope entity is CONTACT, compared without case. For any other scope,
                // CurrentContactLookupIDs keeps whatever value it already had.
                if (scope?.Entity?.Equals("CONTACT", StringComparison.OrdinalIgnoreCase) == true)
                {
                    // Only mode 2 fills the list from the host's current contact list, and any
                    // other mode gives an empty list. Guid.Empty values are dropped, and a null
                    // host list also ends as an empty list through the ?? fallback. Example: a
                    // host list of three contacts, one of them with Guid.Empty, gives a list of
                    // two IDs.
                    if (scope.Mode == 2) // SelectedRecords
                    {
                        report.CurrentContactLookupIDs =
                            state.CurrentContactList?
                                .Select(c => c.ID)
                                .Where(id => id != Guid.Empty)
                                .ToList()
                            ?? new List<Guid>();
                    }
                    else
                    {
                        report.CurrentContactLookupIDs = new List<Guid>();
                    }
                }
            }
            catch
            {
                report.CurrentContactID = null;
                report.CurrentContactLookupIDs = new List<Guid>();
            }

            // -------------------------------------------------
            // COMPANY
            // -------------------------------------------------
            try
            {
                report.CurrentCompanyID = state.CurrentCompany?.ID;

                // Both conditions must hold: entity COMPANY, compared without case, and mode 2. In
                // every other case the lookup list is replaced by an empty list rather than left
                // as it was.
                if (scope?.Entity?.Equals("COMPANY", StringComparison.OrdinalIgnoreCase) == true && scope.Mode == 2)
                {
                    report.CurrentCompanyLookupIDs =
                        state.CurrentCompanyList?
                            .Select(c => c.ID)
                            .Where(id => id != Guid.Empty)
                            .ToList()
                        ?? new List<Guid>();
                }
                else
                {
                    report.CurrentCompanyLookupIDs = new List<Guid>();
                }
            }
            catch
            {
                report.CurrentCompanyID = null;
                report.CurrentCompanyLookupIDs = new List<Guid>();
            }

            // -------------------------------------------------
            // OPPORTUNITY
            // -------------------------------------------------
            try
            {
                report.CurrentOpportunityID = state.CurrentOpportunity?.ID;

                // Same rule as the company block, reading the host's CurrentOpportunities list.
                if (scope?.Entity?.Equals("OPPORTUNITY", StringComparison.OrdinalIgnoreCase) == true && scope.Mode == 2)
                {
                    report.CurrentOpportunityLookupIDs =
                        state.CurrentOpportunities?
                            .Select(o => o.ID)
                            .Where(id => id != Guid.Empty)
                            .ToList()
                        ?? new List<Guid>();
                }
                else
                {
                    report.CurrentOpportunityLookupIDs = new List<Guid>();
                }
            }
            catch
            {
                report.CurrentOpportunityID = null;
                report.CurrentOpportunityLookupIDs = new List<Guid>();
            }

            // -------------------------------------------------
            // GROUP
            // -------------------------------------------------
            try
            {
                report.CurrentGroupID = state.CurrentGroup?.ID;

                // Same rule again for groups, reading CurrentGroupList.
                if (scope?.Entity?.Equals("GROUP", StringComparison.OrdinalIgnoreCase) == true && scope.Mode == 2)
                {
                    report.CurrentGroupLookupIDs =
                        state.CurrentGroupList?
                            .Select(g => g.ID)
                            .Where(id => id != Guid.Empty)
                            .ToList()
                        ?? new List<Guid>();
                }
                else
                {
                    report.CurrentGroupLookupIDs = new List<Guid>();
                }
            }
            catch
            {
                report.CurrentGroupID = null;
                report.CurrentGroupLookupIDs = new List<Guid>();
            }
        }
        /// <summary>
        /// Helper to create an XtraReport from an AI report result.
        /// </summary>
        public static XtraReportAi CreateAiReport(Act.UI.ActApplication hostApplication, AiReportResult aiReportResult, string ConnectionString, Enumerators.ReportType ReportType, bool Landscape, Enumerators.ReportStyle Style, string CurrentDatabase, string Category, bool CascadeStyle, DevExpress.XtraReports.UI.MultiColumnMode MultiColumnMode, DevExpress.XtraPrinting.ColumnLayout MultiColumnLayout, int MultiColumnCount, int MultiColumnSpacing, int MultiColumnWidth, bool ApplyOddEvenStyle, bool flexibleLayout, System.Data.DataTable dtColorRules)
        {

            // The order of steps matters. Styles must exist before cells name them, the parent
            // bands must exist before AiInitParentFields looks up the detail band, and the footer
            // is added last so it follows the group bands. Any exception is caught and rethrown to
            // the caller.
            try
            {
                XtraReportAi report = new XtraReportAi();
                // Only the exact extensions ".repx" and ".REPX" are removed. "Sales.repx" becomes
                // "Sales", while "Sales.Repx" keeps its extension. A null ReportFileName throws
                // here, and the catch rethrows it.
                report.Name = aiReportResult.ReportFileName.Replace(".repx", "").Replace(".REPX", "");
                report.Category = "AI report ";

                /// Fixed Settings which may be passed in from the Report Runner
                /// Things like caption location, etc.
                bool lv_addBookmark = true;
                // lv_AddCaption is false, and it is passed to the builders below as their
                // autoExpandColumns argument. As a result, band widths are not forced to the
                // usable width, and GetColumnWeight scales every weight by 0.85.
                bool lv_AddCaption = false;

                report.ReportPath = "";
                report.DBConnectionString = ConnectionString;
                report.DBName = CurrentDatabase;
                report.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.CSharp;
                // Paper kind and orientation are set before any band is built. Each builder
                // computes its usable width from PageWidthF minus the margins and fixes table
                // widths at creation, so changing these later would leave tables sized for the old
                // page.
                report.PaperKind = DevExpress.Drawing.Printing.DXPaperKind.Letter;
                report.Landscape = Landscape;
                report.ReportType = ReportType;

                // Apply styles BEFORE building bands so cells can reference the named styles.
                InitStyles(report, Style);

                report.Description = aiReportResult.Description;
                report.Category = Category;

                // AiResult must be set before the builders run. GetOrLoadMeta reads
                // AiResult.TableName when it calls GetACTFunctionColumn, so moving this assignment
                // below the band builders would throw a NullReferenceException there.
                report.AiResult = aiReportResult; // for context

                // Now build the header and the bands
                PopulateHeader(report, aiReportResult.TableName, report.Name);
                PopulateScript(report);

                int lv_X = 0;


                // A null TableName binds the report to CONTACT, the same table
                // GetACTFunctionColumn falls back to for metadata.
                report.DataMember = aiReportResult.TableName ?? "CONTACT";


                // Creates or reuses the detail, page header and report header bands.
                // AiInitParentFields needs this step first, because it throws when the report has
                // no detail band.
                AiInitParentBand(aiReportResult.TableName, report, MultiColumnMode, MultiColumnLayout, MultiColumnCount, MultiColumnSpacing, MultiColumnWidth, ApplyOddEvenStyle, lv_AddCaption, flexibleLayout);

                // Child detail reports are added before the parent fields are filled in.
                BuildDetailBands(hostApplication, report, null, aiReportResult, lv_AddCaption, flexibleLayout, lv_addBookmark);

                // ID columns are removed by name through IsIdField. columns and columnssorted are
                // built the same way, so the parent rows sort ascending on every displayed column
                // in field order. Example: fields CONTACTID, NAME, CITY give "NAME,CITY" for both
                // strings.
                string columns = RemoveIdFieldsList(aiReportResult.Fields);
                // GroupBy is a comma-separated string and is filtered the same way. Example:
                // "REGION, COMPANYID" becomes "REGION".
                string columnsgrouped = RemoveIdFieldsString(aiReportResult.GroupBy);
                string columnssorted = RemoveIdFieldsList(aiReportResult.Fields);

                // The trick is to let the reprt know what bands to use for the bookmarks
                AiInitParentFields(hostApplication, report, ConnectionString, aiReportResult.TableName, columns, columnsgrouped, columnssorted, MultiColumnCount, ApplyOddEvenStyle, CurrentDatabase, lv_AddCaption, flexibleLayout, lv_addBookmark);

                // Uses the same ID-free column list as the parent table. Because it runs after
                // AiInitParentFields, the totals band is added after any group bands.
                AddReportFooter(hostApplication, report, columns, lv_AddCaption);

                if (CascadeStyle)
                {
                    string[] fieldArray = columns.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
                    int numFields = fieldArray.Length == 0 ? 1 : fieldArray.Length;

                    int? newWidth = (int?)Math.Round((double)((report.PageWidth - report.Margins.Left - report.Margins.Right - lv_X) / numFields));

                    if (newWidth > 150)
                        newWidth = 150;

                    lv_X += newWidth ?? 0;
                }

                return report;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// Adds one DetailReportBand per child query to the report. Each band holds a group header,
        /// made of a title label and a column header table, and a detail band whose one-row table
        /// binds each child column. Returns without changes when AiResult or its Children list is
        /// null or empty.
        /// </summary>
        public static void BuildDetailBands(Act.UI.ActApplication hostApplication, XtraReportAi report, DataSet ds, AiReportResult ai, bool autoExpandColumns, bool flexibleLayout, bool addBookmark)
        {
            if (ai?.Children == null || ai.Children.Count == 0)
                return;

            // Computed from the current page and margins. When this runs after AiInitParentBand,
            // as in CreateAiReport, the width reflects the margins set there.
            float usableWidth = report.PageWidthF - report.Margins.Left - report.Margins.Right;
            // The metadata cache lives only for this call, so each child field's lookup runs at
            // most once here, shared by header and detail cells.
            Dictionary<string, ActFieldMeta> metaCache = new Dictionary<string, ActFieldMeta>();

            foreach (AiChildQuery child in ai.Children)
            {
                // Example: table CONTACT and a child named NOTES give DataMember
                // "CONTACT.CONTACT_NOTES". The band shares the report's own DataSource.
                string storedataname = ai.TableName + "_" + child.Name;

                DetailReportBand DetailReport = new DetailReportBand()
                {
                    Name = child.Name + "_DetailReport",
                    DataSource = report.DataSource,
                    DataMember = ai.TableName + "." + storedataname
                };

                report.Bands.Add(DetailReport);
                // Columns come from the select list of the child's SQL. Any name whose upper-case
                // form ends in ID is dropped, so "PAID" would be dropped as well as "NOTEID".
                var childFields = ExtractFieldsFromSql(child.Sql)
                    .Split(',')
                    .Select(f => f.Trim())
                    .Where(f => !string.IsNullOrWhiteSpace(f))
                    .Where(f => !f.ToUpper().EndsWith("ID"))
                    .ToList();

                // Adds one blank field so the header and detail tables always have at least one
                // cell. That " " field then passes through metadata lookup and binding like any
                // other name.
                if (childFields.Count == 0)
                    childFields.Add(" ");

                // ---- GROUP HEADER ----
                GroupHeaderBand ChildGroupHeader = new GroupHeaderBand { HeightF = 40 };

                // The title spans the full usable width at the top of the 40-high group header.
                // The column header table is placed below it at y 20.
                XRLabel groupLabel = new XRLabel
                {
                    Name = child.Name + "_XRLabel",
                    Text = child.Name,
                    Font = new Font("Segoe UI", 10, FontStyle.Bold),
                    HeightF = 20,
                    TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft,
                    LocationF = new PointF(0, 0),
                    WidthF = usableWidth
                };
                // The bookmark text is the child's name, a fixed string, not a value from the
                // data.
                if (addBookmark)
                    groupLabel.Bookmark = child.Name;

                ChildGroupHeader.Controls.Add(groupLabel);

                XRTable headerTable = CreateAutoTable(report, 0);
                headerTable.LocationF = new PointF(0, 20);
                headerTable.HeightF = 25;
                headerTable.WidthF = usableWidth;
                headerTable.Borders = DevExpress.XtraPrinting.BorderSide.Bottom;
                headerTable.Name = child.Name + "_headerTable";

                XRTableRow ChildGroupRow = new XRTableRow { Name = child.Name + "_headerRow" };

                foreach (string childField in childFields)
                {
                    // Header and detail cells of one field call GetColumnWeight with the same
                    // metadata and width. Their weights are therefore equal, which keeps the two
                    // tables' columns aligned.
                    var cmeta = GetOrLoadMeta(hostApplication, childField, report, metaCache);

                    XRTableCell cell = new XRTableCell
                    {
                        Name = cmeta.DisplayName + "_headeCell",
                        Text = cmeta.DisplayName,
                        Weight = GetColumnWeight(childField, cmeta.ActType, cmeta.Length, cmeta.Precision, usableWidth, autoExpandColumns),
                        Font = new Font("Segoe UI", 8, FontStyle.Bold),
                        StyleName = "StyleChildHeader",
                        CanGrow = flexibleLayout,
                        Multiline = flexibleLayout,
                        WordWrap = flexibleLayout
                    };
                    // Only the field name is set here. The target band is set in the sorting loop
                    // further down, once the child's detail band has been added.
                    cell.InteractiveSorting.FieldName = childField;
                    ChildGroupRow.Cells.Add(cell);
                }

                headerTable.Rows.Add(ChildGroupRow);
                ChildGroupHeader.Controls.Add(headerTable);

                // ---- DETAIL BAND ----
                DetailBand childDetailBand = new DetailBand
                {
                    Name = child.Name + "_DetailBand",
                    HeightF = 20,
                    CanGrow = flexibleLayout,
                    KeepTogether = !flexibleLayout   // KeepTogether must be off when CanGrow is on
                };

                XRTable detailTable = CreateAutoTable(report, 0);
                detailTable.LocationF = new PointF(0, 0);
                detailTable.WidthF = usableWidth;
                detailTable.Name = child.Name + "_detailTable";

                XRTableRow detailRow = new XRTableRow();

                foreach (string childField in childFields)
                {
                    var cmeta = GetOrLoadMeta(hostApplication, childField, report, metaCache);

                    XRTableCell Cell = new XRTableCell
                    {
                        Name = cmeta.DisplayName + "_TableCell",
                        Weight = GetColumnWeight(childField, cmeta.ActType, cmeta.Length, cmeta.Precision, usableWidth, autoExpandColumns),
                        StyleName = "StyleChildRow",
                        CanGrow = flexibleLayout,
                        Multiline = flexibleLayout,
                        WordWrap = flexibleLayout
                    };
                    // The comparison is exact. GetOrLoadMeta upper-cases types that come from the
                    // host, so any host spelling of memo reaches this branch.
                    if (cmeta.ActType == "MEMO")
                    {
                        // Memo cells get the same binding as other cells, plus a BeforePrint
                        // handler. The handler passes the cell's current Text, with true as the
                        // second argument, to GetMemoValue on the root report. It returns without
                        // changes when the root report is not an XtraReportAi. No format resolver
                        // is applied to memo cells.
                        Cell.ExpressionBindings.Add(new DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[" + childField + "]"));
                        Cell.BeforePrint += (s, e) =>
                        {
                            var textBrick = (XRTableCell)s;
                            var reportChild = textBrick.RootReport as XtraReportAi;
                            if (reportChild == null) return;

                            textBrick.Text = reportChild.GetMemoValue(textBrick.Text, true);
                        };

                    }
                    else
                    {
                        Cell.ExpressionBindings.Add(new DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[" + childField + "]"));
                        // MapMeta turns the cached metadata into a FieldMeta. The resolver may
                        // only set a format and alignment, or it may replace the Text binding just
                        // added, which it does for YES/NO, boolean TINYINT and lookup SMALLINT
                        // columns.
                        ApplyFormatResolver(Cell, MapMeta(childField, cmeta));
                    }

                    detailRow.Cells.Add(Cell);
                }

                detailTable.Rows.Add(detailRow);
                childDetailBand.Controls.Add(detailTable);

                // Band widths are set only in auto-expand mode. CreateAiReport passes false, so
                // its child bands keep their default widths.
                if (autoExpandColumns)
                {
                    ChildGroupHeader.WidthF = usableWidth;
                    childDetailBand.WidthF = usableWidth;
                }

                // ---- ADD TO REPORT ----
                DetailReport.Bands.Add(ChildGroupHeader);
                DetailReport.Bands.Add(childDetailBand);

                // ---- SORTING ----
                for (int i = 0; i < ChildGroupRow.Cells.Count; i++)
                {
                    string field = childFields[i];
                    ChildGroupRow.Cells[i].InteractiveSorting.FieldName = field;
                    ChildGroupRow.Cells[i].InteractiveSorting.TargetBand = DetailReport.Bands[BandKind.Detail];
                }
            }
        }
        /// <summary>
        /// Fills the parent header and detail bands with one-row tables, one cell per column. It
        /// then rebuilds the sort fields and, when group columns are given, nested group header and
        /// footer bands with per-group totals. Expects AiInitParentBand to have run first, and
        /// rethrows any failure.
        /// </summary>
        public static void AiInitParentFields(Act.UI.ActApplication hostApplication, XtraReportAi report, string ConnectionString, string TableName, string Columns, string ColumnsGrouped, string ColumnsSorted, int ColumnCount, bool OddEven, string CurrentDatabase, bool autoExpandColumns, bool flexibleLayout, bool addBookmark)
        {
            try
            {
                // An empty column string returns before any band is touched, leaving the bands
                // exactly as AiInitParentBand created them.
                if (string.IsNullOrWhiteSpace(Columns)) return;

                // Each name is reduced to its bare column, so "[C].[NAME]" and "C.NAME" both
                // become "NAME". The bare name is used both to look up metadata and in the binding
                // expressions.
                var columns = Columns
                    .Split(',')
                    .Select(c => NormalizeReportFieldName(c.Trim()))
                    .Where(c => !string.IsNullOrWhiteSpace(c))
                    .ToList();

                if (columns.Count == 0) return;

                float usableWidth = report.PageWidthF - report.Margins.Left - report.Margins.Right;
                Dictionary<string, ActFieldMeta> metaCache = new Dictionary<string, ActFieldMeta>();

                // Throws when the report has no detail band. CreateAiReport avoids this by calling
                // AiInitParentBand first, which adds one when missing.
                DetailBand detailBand = report.Bands[BandKind.Detail] as DetailBand;
                if (detailBand == null)
                    throw new Exception("DetailBand not found.");

                // ================= HEADER (use EXISTING header, don't recreate) =================
                PageHeaderBand headerBand = report.Bands[BandKind.PageHeader] as PageHeaderBand;
                if (headerBand == null)
                {
                    headerBand = new PageHeaderBand { HeightF = 25 };
                    report.Bands.Add(headerBand);
                }

                // The table takes the full usable width from CreateAutoTable. Cell weights are
                // relative, so they set each column's share of that width, not its size in pixels.
                XRTable HeaderTable = CreateAutoTable(report, 0f);
                HeaderTable.LocationF = new PointF(0, 0);
                HeaderTable.HeightF = 25;

                XRTableRow HeaderRow = new XRTableRow();
                foreach (string column in columns)
                {
                    var cmeta = GetOrLoadMeta(hostApplication, column, report, metaCache);
                    var HeaderCell = new XRTableCell
                    {
                        Text = cmeta.DisplayName,
                        Weight = GetColumnWeight(column, cmeta.ActType, cmeta.Length, cmeta.Precision, usableWidth, autoExpandColumns),
                        StyleName = "StyleParentHeader"
                    };
                    // Clicking a header sorts the parent detail band on that column.
                    HeaderCell.InteractiveSorting.FieldName = column;
                    HeaderCell.InteractiveSorting.TargetBand = detailBand;
                    HeaderRow.Cells.Add(HeaderCell);
                }
                HeaderTable.Rows.Add(HeaderRow);
                // Clearing the band drops any controls it already held, so afterwards the header
                // band holds only this table.
                headerBand.Controls.Clear();
                headerBand.Controls.Add(HeaderTable);

                // ================= DETAIL (use EXISTING detail band) =================
                XRTable DetailTable = CreateAutoTable(report, 0f);
                DetailTable.LocationF = new PointF(0, 0);

                XRTableRow DetailRow = new XRTableRow();
                foreach (string column in columns)
                {
                    var cmeta = GetOrLoadMeta(hostApplication, column, report, metaCache);
                    XRTableCell dataCell = new XRTableCell
                    {
                        Weight = GetColumnWeight(column, cmeta.ActType, cmeta.Length, cmeta.Precision, usableWidth, autoExpandColumns),
                        StyleName = "StyleParentRow",
                        CanGrow = flexibleLayout,
                        Multiline = flexibleLayout,
                        WordWrap = flexibleLayout
                    };
                    // The binding is added for every column before the branch. For some types,
                    // ApplyFormatResolver later replaces it with its own expression.
                    dataCell.ExpressionBindings.Add(new DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[" + column + "]"));
                    if (cmeta.ActType == "MEMO")
                    {
                        // === FORCE MEMO CLEANUP FOR MAIN TABLE ===
                        dataCell.BeforePrint += (s, e) =>
                        {
                            var textBrick = s as XRTableCell;
                            if (textBrick == null) return;

                            var reportMain = textBrick.RootReport as XtraReportAi;
                            if (reportMain == null) return;

                            textBrick.Text = reportMain.GetMemoValue(textBrick.Text, true);
                        };

                    }
                    else
                    {
                        ApplyFormatResolver(dataCell, MapMeta(column, cmeta));
                    }
                    DetailRow.Cells.Add(dataCell);
                }
                DetailTable.Rows.Add(DetailRow);
                detailBand.Controls.Clear();
                detailBand.Controls.Add(DetailTable);

                // SORTING
                detailBand.SortFields.Clear();
                if (!string.IsNullOrWhiteSpace(ColumnsSorted))
                {
                    foreach (string field in ColumnsSorted.Split(',').Select(f => f.Trim())
                        .Where(f => !string.IsNullOrWhiteSpace(f)))
                    {
                        string cleanField = NormalizeReportFieldName(field);

                        if (string.IsNullOrWhiteSpace(cleanField))
                            continue;

                        detailBand.SortFields.Add(new GroupField(
                            cleanField,
                            XRColumnSortOrder.Ascending));
                    }
                }
                // ================= GROUPED STYLE WITH COLORED BANDS AND TOTALS =================
                if (!string.IsNullOrWhiteSpace(ColumnsGrouped))
                {
                    // Group columns are normalized the same way as display columns, so group keys,
                    // labels and footer captions all use bare names.
                    var groupColumns = ColumnsGrouped
                        .Split(',')
                        .Select(f => NormalizeReportFieldName(f.Trim()))
                        .Where(f => !string.IsNullOrWhiteSpace(f))
                        .ToList();

                    // Clear any existing GroupHeaderBands and GroupFooterBands
                    foreach (var gh in report.Bands.OfType<GroupHeaderBand>().ToList())
                        report.Bands.Remove(gh);
                    foreach (var gf in report.Bands.OfType<GroupFooterBand>().ToList())
                        report.Bands.Remove(gf);

                    // Each group label's bookmark is parented to the previous group's label, which
                    // builds a nested document map. With groups REGION then CITY, each city entry
                    // sits under its region. This link is built only when bookmarks are on.
                    XRControl previousParent = null;
                    // Create nested GroupHeaderBands + optional GroupFooter
                    for (int i = 0; i < groupColumns.Count; i++)
                    {
                        // Level is the group count minus one minus i, so the first listed column
                        // gets the highest level and is the outermost group. Example: REGION, CITY
                        // gives REGION level 1 and CITY level 0, the level nearest the detail
                        // rows.
                        string fieldName = groupColumns[i];

                        // GroupHeader
                        GroupHeaderBand groupHeader = new GroupHeaderBand
                        {
                            Name = "GroupHeader_" + fieldName,
                            HeightF = 25,
                            Level = groupColumns.Count - 1 - i
                        };
                        groupHeader.GroupFields.Add(new GroupField(fieldName));

                        // Each nesting level is indented by 20 and the label width shrinks by the
                        // same amount, so every label ends at the right edge of the usable width.
                        // Example: at i = 2 the label starts at x 40 and is usable width minus 40
                        // wide. Only the outermost level is bold 10 point on a light blue
                        // background.
                        float indentation = i * 20f;
                        XRLabel groupLabel = new XRLabel
                        {
                            Name = "GroupLabel_" + fieldName,
                            HeightF = 25,
                            AnchorHorizontal = HorizontalAnchorStyles.Left,
                            CanGrow = flexibleLayout,
                            Multiline = flexibleLayout,
                            WordWrap = flexibleLayout,
                            LocationF = new PointF(indentation, 0),
                            WidthF = (usableWidth) - indentation,
                            Font = i == 0
                                ? new Font("Segoe UI", 10, FontStyle.Bold)
                                : new Font("Segoe UI", 9, FontStyle.Regular),
                            BackColor = i == 0 ? Color.FromArgb(220, 230, 240) : Color.Transparent,
                            TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                        };
                        // The label's text is bound to the group field's value. When bookmarks are
                        // on, the bookmark is bound to the same value.
                        groupLabel.ExpressionBindings.Add(new ExpressionBinding("BeforePrint", "Text", "[" + fieldName + "]"));
                        if (addBookmark)
                        {
                            groupLabel.ExpressionBindings.Add(new ExpressionBinding("BeforePrint", "Bookmark", "[" + fieldName + "]"));
                            if (previousParent != null)
                                groupLabel.BookmarkParent = previousParent;

                            previousParent = groupLabel;
                        }
                        groupHeader.Controls.Add(groupLabel);
                        report.Bands.Add(groupHeader);

                        // DetailGroupFooter with totals
                        GroupFooterBand groupFooter = new GroupFooterBand
                        {
                            Name = "GroupFooter_" + fieldName,
                            HeightF = 25,
                            Level = groupHeader.Level
                        };

                        XRTable footerTable = CreateAutoTable(report, 0f);
                        footerTable.WidthF = usableWidth;
                        footerTable.HeightF = 25;

                        XRTableRow footerRow = new XRTableRow();

                        // The first column's cell shows "Total for " followed by the group value,
                        // so the first column never shows a total of its own.
                        bool isFirstCell = true;
                        foreach (string column in columns)
                        {
                            var cmeta = GetOrLoadMeta(hostApplication, column, report, metaCache);
                            XRTableCell footerCell = new XRTableCell
                            {
                                Weight = GetColumnWeight(column, cmeta.ActType, cmeta.Length, cmeta.Precision, usableWidth, autoExpandColumns),
                                StyleName = "StyleFooterGroup"
                            };

                            if (isFirstCell)
                            {
                                // First cell in each group footer gets dynamic total label
                                footerCell.ExpressionBindings.Add(new ExpressionBinding("BeforePrint", "Text", "Concat('Total for ', [" + fieldName + "])"));
                                footerCell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft;
                                footerRow.Cells.Add(footerCell);
                                isFirstCell = false;
                            }
                            else
                            {
                                // A group-running summary, ignoring nulls. Numeric types are
                                // summed and shown as n with the field's precision, so precision 2
                                // gives "{0:n2}". All other types are counted and shown as
                                // "{0:n0}".
                                XRSummary total = new XRSummary
                                {
                                    Running = SummaryRunning.Group,
                                    IgnoreNullValues = true
                                };

                                var footerType = cmeta.ActType?.ToUpper() ?? "";

                                // The summary works on the values bound here, so each footer cell
                                // aggregates its own column within the group.
                                footerCell.DataBindings.Add("Text", null, column);

                                if (footerType == "NUMBER" || footerType == "DECIMAL" || footerType == "INT" ||footerType == "INTEGER" || footerType == "DOUBLE" || footerType == "CURRENCY" || footerType == "FLOAT")
                                {
                                    total.Func = SummaryFunc.Sum;
                                    footerCell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight;

                                    if (cmeta.Precision > 0)
                                        footerCell.TextFormatString = "{0:n" + cmeta.Precision + "}";
                                    else
                                        footerCell.TextFormatString = "{0:n0}";
                                }
                                else
                                {
                                    total.Func = SummaryFunc.Count;
                                    footerCell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft;
                                    footerCell.TextFormatString = "{0:n0}";
                                }

                                footerCell.Summary = total;
                                footerRow.Cells.Add(footerCell);
                            }
                        }

                        footerTable.Rows.Add(footerRow);
                        groupFooter.Controls.Add(footerTable);
                        report.Bands.Add(groupFooter);
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// Examples: "[O].[ContractValue]" and "O.ContractValue" both give "ContractValue".
        /// Brackets are checked before dots, so "[Order.Total]" gives "Order.Total". "[Value",
        /// which has no closing bracket, gives "Value". Null or whitespace input is returned
        /// unchanged.
        /// </summary>
        private static string NormalizeReportFieldName(string field)
        {
            if (string.IsNullOrWhiteSpace(field))
                return field;

            field = field.Trim();

            // If someone passes [Alias].[ContractValue], keep only ContractValue
            int lastOpen = field.LastIndexOf('[');
            int lastClose = field.LastIndexOf(']');

            if (lastOpen >= 0 && lastClose > lastOpen)
            {
                return field.Substring(lastOpen + 1, lastClose - lastOpen - 1);
            }

            // If someone passes Alias.ContractValue, keep only ContractValue
            if (field.Contains("."))
            {
                return field.Substring(field.LastIndexOf('.') + 1);
            }

            return field
                .Replace("[", "")
                .Replace("]", "")
                .Trim();
        }
        /// <summary>
        /// Creates or reuses the parent layout bands: the detail band and page header matched by
        /// band kind, and the report header matched by the name masterBandName + "_header". It sets
        /// their growth, width, multi-column options and odd/even style names, and rethrows any
        /// failure.
        /// </summary>
        public static void AiInitParentBand(string masterBandName, XtraReportAi report, DevExpress.XtraReports.UI.MultiColumnMode multiColumnMode, DevExpress.XtraPrinting.ColumnLayout multiColumnLayout, int multiColumnCount, int multiColumnSpacing, int multiColumnWidth, bool applyOddEvenStyle, bool autoExpandColumns, bool flexibleLayout)
        {
            try
            {
                // --- Set consistent margins ---
                if (report.Margins.Left == 0 && report.Margins.Right == 0)
                {
                    report.Margins.Left = 75;
                    report.Margins.Right = 75;
                }

                // --- Calculate usable width dynamically (page width − margins) ---
                float usableWidth = report.PageWidthF - report.Margins.Left - report.Margins.Right;

                // --- DetailBand ---
                DetailBand detailBand = report.Bands[BandKind.Detail] as DetailBand;
                if (detailBand == null)
                {
                    detailBand = new DetailBand();
                    report.Bands.Add(detailBand);
                }

                detailBand.Name = masterBandName + "_detail";


                // Both paths use a height of 20. Only the growth and keep-together settings
                // differ.
                if (flexibleLayout)
                {
                    detailBand.HeightF = 20;
                    detailBand.CanGrow = true;
                    detailBand.KeepTogether = false;   // KeepTogether must be off when CanGrow is on
                }
                else
                {
                    detailBand.HeightF = 20;
                    detailBand.CanGrow = false;
                    detailBand.KeepTogether = true;
                }

                if (autoExpandColumns)
                    detailBand.WidthF = usableWidth;

                // Multi-column options change only when a mode other than None is passed. A column
                // width of zero or less is replaced by the full usable width.
                if (multiColumnMode != DevExpress.XtraReports.UI.MultiColumnMode.None)
                {
                    detailBand.MultiColumn.Mode = multiColumnMode;
                    detailBand.MultiColumn.Layout = multiColumnLayout;
                    detailBand.MultiColumn.ColumnCount = multiColumnCount;
                    detailBand.MultiColumn.ColumnSpacing = multiColumnSpacing;
                    detailBand.MultiColumn.ColumnWidth = multiColumnWidth > 0 ? multiColumnWidth : usableWidth;
                }

                // --- PageHeaderBand ---
                PageHeaderBand headerBand = report.Bands[BandKind.PageHeader] as PageHeaderBand;
                if (headerBand == null)
                {
                    headerBand = new PageHeaderBand
                    {
                        Name = masterBandName + "_pageheader",
                        HeightF = 25
                    };
                    report.Bands.Add(headerBand);
                }

                if (autoExpandColumns)
                    headerBand.WidthF = usableWidth;

                headerBand.CanGrow = flexibleLayout;

                // --- ReportHeaderBand (Summary Label) ---
                ReportHeaderBand summaryHeaderBand = report.Bands.OfType<ReportHeaderBand>()
                    .FirstOrDefault(b => b.Name == masterBandName + "_header");

                if (summaryHeaderBand == null)
                {
                    summaryHeaderBand = new ReportHeaderBand
                    {
                        Name = masterBandName + "_header",
                        HeightF = 40
                    };
                    report.Bands.Add(summaryHeaderBand);
                }

                if (autoExpandColumns)
                    summaryHeaderBand.WidthF = usableWidth;

                summaryHeaderBand.CanGrow = flexibleLayout;

                // --- OddEven Styles ---
                if (applyOddEvenStyle)
                {
                    detailBand.OddStyleName = "StyleParentOdd";
                    detailBand.EvenStyleName = "StyleParentEven";
                }
                detailBand.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft;

                // --- Ensure report bands stack properly ---
                summaryHeaderBand.BringToFront();
                headerBand.BringToFront();
                detailBand.BringToFront();
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Adds a grand-totals row for the parent columns to the report itself, whether or not
        /// child DetailReportBands exist.
        /// </summary>
        public static void AddReportFooter(Act.UI.ActApplication hostApplication, XtraReportAi report, string columns, bool autoExpandColumns)
        {
            // Adds a one-row totals table in a new report footer band named ReportFooterTotals.
            // The first cell reads "Totals" and every other cell holds a report-wide summary of
            // its column. Any failure is rethrown wrapped with the prefix "AddReportFooter failed:
            // ", with the original as the inner exception.
            try
            {
                if (string.IsNullOrWhiteSpace(columns)) return;

                // Names are trimmed but not normalized here, unlike in AiInitParentFields. A
                // qualified name such as "[C].[AMOUNT]" would be looked up and bound exactly as
                // written.
                var columnsList = columns.Split(',').Select(c => c.Trim()).Where(c => !string.IsNullOrWhiteSpace(c)).ToList();
                if (columnsList.Count == 0) return;

                float usableWidth = report.PageWidthF - report.Margins.Left - report.Margins.Right;
                // This cache is separate from the one AiInitParentFields used, so metadata lookups
                // run again for the same columns.
                Dictionary<string, ActFieldMeta> metaCache = new Dictionary<string, ActFieldMeta>();

                // --- Detect nested child detail ---
                DetailReportBand childDetail = report.Bands.OfType<DetailReportBand>().FirstOrDefault();
                // The totals summarize the parent columns, so they stay in the report's own footer
                // even when child bands exist.
                Band parentBand = report;

                // --- ReportFooterBand for child footers ---
                ReportFooterBand footerBand = new ReportFooterBand
                {
                    HeightF = 25,
                    Name = "ReportFooterTotals"
                };

                XRTable footerTable = CreateAutoTable(report, 0f);
                footerTable.WidthF = usableWidth;

                XRTableRow footerRow = new XRTableRow();
                bool isFirstCell = true;

                foreach (string column in columnsList)
                {
                    var cmeta = GetOrLoadMeta(hostApplication, column, report, metaCache);
                    XRTableCell footerCell = new XRTableCell
                    {
                        Weight = GetColumnWeight(column, cmeta.ActType, cmeta.Length, cmeta.Precision, usableWidth, autoExpandColumns),
                        StyleName = "StyleFooter"
                    };

                    if (isFirstCell)
                    {
                        // --- Add "Totals" label in first cell ---
                        footerCell.Text = "Totals";
                        footerCell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft;
                        footerRow.Cells.Add(footerCell);
                        isFirstCell = false;
                    }
                    else
                    {
                        // Running over the whole report, ignoring nulls. Numeric types are summed
                        // with an n format of the field's precision. Other types are counted and,
                        // unlike in the group footers, get no format string.
                        XRSummary total = new XRSummary
                        {
                            Running = SummaryRunning.Report,
                            IgnoreNullValues = true
                        };
                        var footerType = cmeta.ActType?.ToUpper() ?? "";

                        footerCell.DataBindings.Add("Text", null, column);

                        if (footerType == "NUMBER" || footerType == "DECIMAL" || footerType == "INT" || footerType == "INTEGER" || footerType == "DOUBLE" || footerType == "CURRENCY" || footerType == "FLOAT")
                        {
                            total.Func = SummaryFunc.Sum;
                            footerCell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight;
                            if (cmeta.Precision > 0)
                                footerCell.TextFormatString = "{0:n" + cmeta.Precision + "}";
                            else
                                footerCell.TextFormatString = "{0:n0}";
                        }
                        else
                        {
                            total.Func = SummaryFunc.Count;
                            footerCell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft;

                        }

                        footerCell.Summary = total;
                        footerRow.Cells.Add(footerCell);
                    }
                }

                footerTable.Rows.Add(footerRow);
                footerBand.Controls.Add(footerTable);

                if (autoExpandColumns)
                    footerBand.WidthF = usableWidth;

                // --- Add footer to the report so it totals the parent rows ---
                if (parentBand is DetailReportBand parent)
                {
                    parent.Bands.Add(footerBand);
                }
                else
                {
                    report.Bands.Add(footerBand);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("AddReportFooter failed: " + ex.Message, ex);
            }
        }

        // ------------------------------------------------------------
        // AI --> FieldMeta
        // ------------------------------------------------------------
        public class FieldMeta
        {
            /// <summary>
            /// A formatting view of a field, passed to ApplyFormatResolver. Name is used directly
            /// inside bracketed binding expressions such as "[" + Name + "]".
            /// </summary>
            public string Name { get; set; }
            public string ActType { get; set; }
            public int Precision { get; set; }
            public bool IsBoolean { get; set; }
            /// <summary>
            /// MapMeta always sets this to false, so its SMALLINT fields are formatted as plain
            /// numbers.
            /// </summary>
            public bool HasLookup { get; set; }
            public bool IsDateOnly { get; set; }
        }

        /// <summary>
        /// Precision falls back to 0 when it is null. The IsBoolean prefix test is case-sensitive
        /// and not tied to word boundaries: "ISSUED" and "HASH" both count. ApplyFormatResolver
        /// reads IsBoolean only for TINYINT. IsDateOnly is true only when the type is exactly DATE.
        /// </summary>
        private static FieldMeta MapMeta(string field, ActFieldMeta meta)
        {
            return new FieldMeta
            {
                Name = field,
                ActType = meta.ActType,
                Precision = meta.Precision ?? 0,
                IsBoolean = meta.ActType == "YES/NO" || field.StartsWith("IS") || field.StartsWith("HAS"),
                HasLookup = false,
                IsDateOnly = meta.ActType == "DATE"
            };
        }
        // ------------------------------------------------------------
        // FieldMeta for each field
        // ------------------------------------------------------------
        public class ActFieldMeta
        {
            /// <summary>
            /// Filled by GetOrLoadMeta. DisplayName is upper-cased when it comes from the host
            /// lookup, and is the raw field name for calculated or unknown fields.
            /// </summary>
            public string ActType { get; set; }        // NUMBER, CURRENCY, YES/NO etc.
            public string DisplayName { get; set; }        //Displayname
            public int? Length { get; set; }        // DB length
            public int? Precision { get; set; }    // Decimal places etc.
        }
        /// <summary>
        /// Returns cached metadata when present. Otherwise it finds the field's expression in the
        /// AI select list. A calculated expression gets an inferred type with zero length and
        /// precision. Any other field takes the first row of the host metadata lookup, or an empty
        /// type when that finds nothing. Every result, including the empty one, is cached for later
        /// calls that pass the same dictionary.
        /// </summary>
        private static ActFieldMeta GetOrLoadMeta(
    Act.UI.ActApplication hostApplication,
    string field,
    XtraReportAi report,
    Dictionary<string, ActFieldMeta> cache)
        {
            ActFieldMeta meta;

            // Keys are compared exactly, so "Name" and "NAME" are loaded and cached separately.
            if (!cache.TryGetValue(field, out meta))
            {
                // 1. Find the SQL expression behind the field
                string sqlExpression = FindSqlExpressionForField(field, report);

                // 2. If AI/SQL generated a calculated expression, use that instead of ACT metadata
                if (IsCalculatedSqlColumn(sqlExpression))
                {
                    meta = new ActFieldMeta
                    {
                        ActType = InferCalculatedActType(sqlExpression),
                        DisplayName = field,
                        Length = 0,
                        Precision = 0
                    };

                    cache[field] = meta;
                    return meta;
                }

                // AiResult must be non-null here. A null TableName is turned into CONTACT inside
                // GetACTFunctionColumn.
                System.Data.DataTable dtField = GetACTFunctionColumn(hostApplication, report.AiResult.TableName, field);

                if (dtField != null && dtField.Rows.Count > 0)
                {
                    // Only the first matching row is used. Type and display name are upper-cased,
                    // so a display name "Contract Value" becomes "CONTRACT VALUE" in header cells.
                    var r = dtField.Rows[0];

                    meta = new ActFieldMeta
                    {
                        ActType = r["ACTDATATYPE"].ToString().ToUpper(),
                        DisplayName = r["DISPLAYNAME"].ToString().ToUpper(),
                        Length = Convert.ToInt32(r["LENGTH"]),
                        Precision = Convert.ToInt32(r["DECIMALPRECISION"])
                    };
                }
                else
                {
                    // Unknown fields get an empty type, which matches no format case.
                    // GetColumnWeight then sizes them from its default length of 20.
                    meta = new ActFieldMeta
                    {
                        ActType = "",
                        DisplayName = field,
                        Length = 0,
                        Precision = 0
                    };
                }

                cache[field] = meta;
            }

            return meta;
        }

        // ------------------------------------------------------------
        // FORMAT RESOLVER
        // ------------------------------------------------------------
        public static void ApplyFormatResolver(XRControl control, FieldMeta meta)
        {
            // The type is trimmed and upper-cased before matching. Types with no case here, such
            // as the INTEGER, DOUBLE and STRING returned by InferCalculatedActType or an empty
            // type, leave the control's format, alignment and bindings unchanged.
            if (control == null) return;
            if (meta == null) return;

            string type = meta.ActType?.Trim().ToUpper() ?? "";
            string fi = meta.Name;

            switch (type)
            {
                // -----------------------
                // DATE / TIME
                // -----------------------
                case "ANNUAL EVENT":
                case "DATE":
                    ApplyDate(control, true);
                    break;

                // With metadata from MapMeta, IsDateOnly is false for these types, so the argument
                // is true and the short date "{0:d}" is used. IsDateOnly true would give the
                // general "{0:g}".
                case "DATETIME":
                case "SMALLDATETIME":
                    ApplyDate(control, !meta.IsDateOnly);
                    break;

                case "TIME":
                    ApplyTime(control);
                    break;

                // Example: precision 2 gives "{0:c2}", a currency format with two decimals in the
                // current culture.
                case "CURRENCY":
                    ApplyCurrency(control, meta.Precision);
                    break;

                case "DECIMAL":
                    ApplyDecimal(control, meta.Precision);
                    break;

                case "NUMBER":
                    ApplyNumber(control);
                    break;

                // -----------------------
                // NEW — BOOLEAN / FLAGS
                // -----------------------
                case "YES/NO":
                    ApplyBoolean(control, fi, true);
                    break;

                // A TINYINT becomes Yes/No only when IsBoolean is set, comparing the value with 1.
                // Otherwise it is an integer with group separators.
                case "TINYINT":
                    if (meta.IsBoolean)
                        ApplyBoolean(control, fi, false);
                    else
                        ApplyNumber(control);
                    break;

                // -----------------------
                // NEW — LOOKUPS / CATEGORY
                // -----------------------
                case "SMALLINT":
                    if (meta.HasLookup)
                        ApplyLookup(control, fi);
                    else
                        ApplyNumber(control);
                    break;

                // -----------------------
                // NEW — PICTURE
                // -----------------------
                case "PICTURE":
                    break;
            }
        }

        /// <summary>
        /// Date-only values use the short date pattern "d". Other values use the general pattern
        /// "g", which adds a short time. Both are right-aligned.
        /// </summary>
        private static void ApplyDate(XRControl control, bool dateOnly)
        {
            control.TextFormatString = dateOnly ? "{0:d}" : "{0:g}";
            control.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight;
        }

        private static void ApplyTime(XRControl control)
        {
            control.TextFormatString = "{0:t}";
            control.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight;
        }

        /// <summary>
        /// The doubled braces in the interpolated string produce literal braces, so precision 2
        /// gives "{0:c2}" and precision 0 gives "{0:c0}".
        /// </summary>
        private static void ApplyCurrency(XRControl control, int precision)
        {
            control.TextFormatString = $"{{0:c{precision}}}";
            control.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight;
        }

        /// <summary>
        /// Example: precision 3 gives "{0:n3}", a number with group separators and three decimals.
        /// </summary>
        private static void ApplyDecimal(XRControl control, int precision)
        {
            control.TextFormatString = $"{{0:n{precision}}}";
            control.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight;
        }

        private static void ApplyNumber(XRControl control)
        {
            control.TextFormatString = "{0:n0}";
            control.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight;
        }

        /// <summary>
        /// Existing Text bindings are removed back to front so that RemoveAt does not skip the
        /// entry after each removal. Example: field ISACTIVE with isBit false gets "Iif([ISACTIVE]
        /// == 1, 'Yes', 'No')". With isBit true the value is compared with True instead.
        /// </summary>
        private static void ApplyBoolean(XRControl control, string field, bool isBit)
        {
            // Remove existing expression bindings
            for (int i = control.ExpressionBindings.Count - 1; i >= 0; i--)
            {
                if (control.ExpressionBindings[i].PropertyName == "Text")
                    control.ExpressionBindings.RemoveAt(i);
            }

            string expr = isBit
                ? "Iif([" + field + "] == True, 'Yes', 'No')"
                : "Iif([" + field + "] == 1, 'Yes', 'No')";

            control.ExpressionBindings.Add(
                new DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", expr)
            );

            control.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter;
        }

        /// <summary>
        /// Replaces any Text binding with a plain "[field]" binding, so the cell shows the stored
        /// value as it is, with no format or alignment change.
        /// </summary>
        private static void ApplyLookup(XRControl control, string field)
        {
            // Remove existing expression bindings
            for (int i = control.ExpressionBindings.Count - 1; i >= 0; i--)
            {
                if (control.ExpressionBindings[i].PropertyName == "Text")
                    control.ExpressionBindings.RemoveAt(i);
            }

            string expr = "[" + field + "]";

            control.ExpressionBindings.Add(
                new DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", expr)
            );
        }

        /// <summary>
        /// Returns the select-list part whose alias or last bracketed column name matches the
        /// field, compared without case, trimmed. Returns the field itself when nothing matches or
        /// when there is no report, AiResult or Select text. The field then counts as calculated
        /// only if its own name contains one of the tokens IsCalculatedSqlColumn looks for.
        /// </summary>
        private static string FindSqlExpressionForField(string field, XtraReportAi report)
        {
            if (string.IsNullOrWhiteSpace(field))
                return field;

            if (report == null || report.AiResult == null)
                return field;

            string selectSql = report.AiResult.Select;

            if (string.IsNullOrWhiteSpace(selectSql))
                return field;

            // Parts are checked in select order. Within each part the alias is tried before the
            // column name, so the first part that matches either way wins.
            var selectParts = SplitSelectList(selectSql);

            foreach (string part in selectParts)
            {
                string alias = ExtractAliasName(part);

                if (string.Equals(
                        alias,
                        field,
                        StringComparison.OrdinalIgnoreCase))
                {
                    return part.Trim();
                }

                string columnName = ExtractColumnName(part);

                if (string.Equals(
                        columnName,
                        field,
                        StringComparison.OrdinalIgnoreCase))
                {
                    return part.Trim();
                }
            }

            return field;
        }

        /// <summary>
        /// Splits on commas only at parenthesis depth zero, so commas inside function calls stay
        /// within one part. Example: "COUNT([A].[X], 1) AS N, [B].[Y]" gives "COUNT([A].[X], 1) AS
        /// N" and "[B].[Y]". Only parentheses are tracked.
        /// </summary>
        private static List<string> SplitSelectList(string select)
        {
            var results = new List<string>();

            if (string.IsNullOrWhiteSpace(select))
                return results;

            int depth = 0;
            int start = 0;

            for (int i = 0; i < select.Length; i++)
            {
                char c = select[i];

                if (c == '(')
                    depth++;
                else if (c == ')')
                    depth--;
                else if (c == ',' && depth == 0)
                {
                    results.Add(select.Substring(start, i - start).Trim());
                    start = i + 1;
                }
            }

            // Adds the text after the last top-level comma. A trailing comma leaves nothing after
            // it, so no empty part is added.
            if (start < select.Length)
                results.Add(select.Substring(start).Trim());

            return results;
        }

        /// <summary>
        /// Matches a final "AS name" or "AS [name]" at the end of the part, without case. Example:
        /// "SUM([O].[Amount]) AS [Total]" gives "Total". A part without such an ending gives an
        /// empty string.
        /// </summary>
        private static string ExtractAliasName(string selectPart)
        {
            if (string.IsNullOrWhiteSpace(selectPart))
                return "";

            var alias = new System.Text.RegularExpressions.Regex(
                @"\bAS\s+\[?(?<alias>[^\]\s]+)\]?\s*$",
                System.Text.RegularExpressions.RegexOptions.IgnoreCase);

            var match = alias.Match(selectPart.Trim());

            if (match.Success)
                return match.Groups["alias"].Value.Trim();

            return "";
        }

        /// <summary>
        /// Returns the last bracketed token without its brackets. Examples: "[Table].[Col]" and
        /// "COUNT([Table].[Col])" both give "Col". A part without brackets gives an empty string.
        /// </summary>
        private static string ExtractColumnName(string selectPart)
        {
            if (string.IsNullOrWhiteSpace(selectPart))
                return "";

            // Handles [Col], [Table].[Col], COUNT([Table].[Col]), etc.
            var bracketMatches = new System.Text.RegularExpressions.Regex(
                @"\[[^\]]+\]",
                System.Text.RegularExpressions.RegexOptions.IgnoreCase).Matches(selectPart);

            if (bracketMatches.Count == 0)
                return "";

            string last = bracketMatches[bracketMatches.Count - 1].Value;

            return last.Trim(new[] { '[', ']' });
        }

        /// <summary>
        /// The upper-cased expression counts as calculated if it contains an aggregate call, "CASE
        /// " or " AS ". Any aliased plain column is therefore treated as calculated. Example:
        /// "[C].[CITY] AS Town" returns true.
        /// </summary>
        private static bool IsCalculatedSqlColumn(string sqlExpression)
        {
            if (string.IsNullOrWhiteSpace(sqlExpression))
                return false;

            string expr = sqlExpression.Trim().ToUpperInvariant();

            return expr.Contains("COUNT(")
                || expr.Contains("SUM(")
                || expr.Contains("AVG(")
                || expr.Contains("MIN(")
                || expr.Contains("MAX(")
                || expr.Contains("CASE ")
                || expr.Contains(" AS [")
                || expr.Contains(" AS ");
        }

        /// <summary>
        /// COUNT is tested first, so "SUM([A]) / COUNT(*)" gives INTEGER. SUM, AVG, MIN and MAX
        /// give DOUBLE even when applied to dates. Anything else, including CASE expressions, gives
        /// STRING.
        /// </summary>
        private static string InferCalculatedActType(string sqlExpression)
        {
            if (string.IsNullOrWhiteSpace(sqlExpression))
                return "STRING";

            string expr = sqlExpression.Trim().ToUpperInvariant();

            if (expr.Contains("COUNT("))
                return "INTEGER";

            if (expr.Contains("SUM(")
                || expr.Contains("AVG(")
                || expr.Contains("MIN(")
                || expr.Contains("MAX("))
                return "DOUBLE";

            return "STRING";
        }

        // ------------------------------------------------------
        // Column sizing helper
        // ------------------------------------------------------
        private static double GetColumnWeight(string fieldName, string actType, int? length, int? precision, float usableWidth, bool autoExpand)
        {
            // Trace: a field PHONE with length 25, no type case and usable width 700 gives base 25
            // / 15 ≈ 1.67. The limits are 90 / 700 ≈ 0.129 and 250 / 700 ≈ 0.357, so the base is
            // cut to 0.357, then scaled by 0.85 to about 0.30 when autoExpand is false.
            fieldName = fieldName.ToUpper();

            int maxLen = length ?? 0;
            int decimals = precision ?? 0;

            double baseWeight;

            // Priority wide
            if (fieldName.Contains("CONTACT") || fieldName.Contains("NAME"))
                baseWeight = 3.0;
            else if (fieldName.Contains("COMPANY"))
                baseWeight = 2.5;
            else if (fieldName.Contains("ADDRESS"))
                baseWeight = 3.5;
            else
            {
                if (maxLen <= 0)
                    maxLen = 20;

                baseWeight = maxLen / 15.0;
            }

            // Type adjustments
            switch (actType)
            {
                case "DATE":
                    baseWeight = Math.Max(2.0, baseWeight * 0.9);
                    break;

                case "CURRENCY":
                    baseWeight = Math.Max(1.6, (decimals > 0 ? decimals : 10) / 5.0);
                    break;

                case "DECIMAL":
                case "NUMBER":
                    baseWeight = Math.Max(1.3, (decimals > 0 ? decimals : maxLen) / 6.0);
                    break;

                case "YES/NO":
                    baseWeight = 0.8;
                    break;

                case "MEMO":
                    baseWeight = 4.5;
                    break;
            }

            // --- Correct min/max in PIXELS ---
            double minWidthPx = 90;   // your required minimum
            double maxWidthPx = 250;

            // The pixel limits become weights by dividing by the usable width. Example: at width
            // 700, a length-5 text field's 0.333 stays as it is, while anything at or above 0.357
            // becomes 0.357. A zero usable width would make both limits infinite.
            double minWeight = minWidthPx / usableWidth;
            double maxWeight = maxWidthPx / usableWidth;

            // enforce
            if (baseWeight < minWeight)
                baseWeight = minWeight;

            if (baseWeight > maxWeight)
                baseWeight = maxWeight;

            // Expansion factor
            return autoExpand ? baseWeight : baseWeight * 0.85;
        }
        /// <summary>
        /// Returns an empty table spanning the page width minus both margins, anchored left, with
        /// its top at the given offset. Every caller in this class passes 0.
        /// </summary>
        private static XRTable CreateAutoTable(XtraReport report, float top = 0)
        {
            float usable =
                report.PageWidthF
              - report.Margins.Left
              - report.Margins.Right;

            XRTable t = new XRTable
            {
                WidthF = usable,
                TopF = top,
                AnchorHorizontal = HorizontalAnchorStyles.Left
            };

            return t;
        }
        // --- Band styles --- (made afresh for each report by InitStyles, per building thread)
        [ThreadStatic] private static XRControlStyle StyleParentHeader;
        [ThreadStatic] private static XRControlStyle StyleParentRow;
        [ThreadStatic] private static XRControlStyle StyleParentOdd;
        [ThreadStatic] private static XRControlStyle StyleParentEven;
        [ThreadStatic] private static XRControlStyle StyleChildHeader;
        [ThreadStatic] private static XRControlStyle StyleChildRow;
        [ThreadStatic] private static XRControlStyle StyleChildOdd;
        [ThreadStatic] private static XRControlStyle StyleChildEven;
        [ThreadStatic] private static XRControlStyle StyleFooter;
        [ThreadStatic] private static XRControlStyle StyleFooterGroup;
        /// <summary>
        /// Writes the per-thread style fields, so InitStyles must have created them first. Odd and
        /// even styles get the plain row color here, the footer's LightGray replaces the Red set
        /// earlier, and StyleFooterGroup receives only a background color.
        /// </summary>
        private static void ApplyBaseStyle(Color backColor, Color foreColor, Color headerBack, Color border, Font font = null)
        {
            if (font == null)
                font = new Font("Segoe UI", 9, FontStyle.Regular); // ACT house style

            // Parent header/cell
            StyleParentHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft;
            StyleParentHeader.ForeColor = foreColor;
            StyleParentHeader.BackColor = headerBack;
            StyleParentHeader.StyleUsing.UseBackColor = true;
            StyleParentHeader.StyleUsing.UseBorders = false;
            StyleParentHeader.Padding = new DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0, 96F);
            StyleParentHeader.BorderColor = border;
            StyleParentHeader.Borders = DevExpress.XtraPrinting.BorderSide.Bottom;
            StyleParentHeader.BorderWidth = 1;
            StyleParentHeader.Font = font;

            StyleParentRow.ForeColor = foreColor;
            StyleParentRow.BackColor = backColor;
            StyleParentRow.StyleUsing.UseBackColor = true;
            StyleParentRow.Padding = new DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0, 96F);
            StyleParentRow.BorderColor = border;
            StyleParentRow.Borders = DevExpress.XtraPrinting.BorderSide.Bottom;
            StyleParentRow.Font = font;

            StyleParentOdd.BackColor = backColor;
            StyleParentEven.BackColor = backColor;

            // Child header/cell
            StyleChildHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft;
            StyleChildHeader.ForeColor = foreColor;
            StyleChildHeader.BackColor = headerBack;
            StyleChildHeader.StyleUsing.UseBackColor = true;
            StyleChildHeader.Padding = new DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0, 96F);
            StyleChildHeader.Font = font;

            StyleChildRow.BackColor = backColor;
            StyleChildRow.StyleUsing.UseBackColor = true;
            StyleChildRow.Padding = new DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0, 96F);
            StyleChildRow.BorderColor = border;
            StyleChildRow.Font = font;

            StyleChildOdd.BackColor = backColor;
            StyleChildEven.BackColor = backColor;

            // Footer
            StyleFooter.ForeColor = Color.Black;
            StyleFooter.BackColor = Color.LightGray;
            StyleFooterGroup.BackColor = Color.FromArgb(245, 245, 245);
            StyleFooter.StyleUsing.UseBackColor = true;
            StyleFooter.Padding = new DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0, 96F);
            StyleFooter.BorderColor = border;
            StyleFooter.Font = font;
        }

        /// <summary>
        /// Creates ten new style objects on each call, so each report gets its own instances. The
        /// names given here are the ones cells refer to through StyleName. A Style value that
        /// matches no case leaves only the names and the red footer background. All ten styles are
        /// then added to the report's style sheet.
        /// </summary>
        public static void InitStyles(XtraReportAi Report, Enumerators.ReportStyle Style)
        {
            StyleParentHeader = new XRControlStyle();
            StyleParentRow = new XRControlStyle();
            StyleParentOdd = new XRControlStyle();
            StyleParentEven = new XRControlStyle();
            StyleChildHeader = new XRControlStyle();
            StyleChildRow = new XRControlStyle();
            StyleChildOdd = new XRControlStyle();
            StyleChildEven = new XRControlStyle();
            StyleFooter = new XRControlStyle();
            StyleFooterGroup = new XRControlStyle();
            StyleParentHeader.Name = "StyleParentHeader";
            StyleParentRow.Name = "StyleParentRow";
            StyleParentOdd.Name = "StyleParentOdd";
            StyleParentEven.Name = "StyleParentEven";
            StyleChildHeader.Name = "StyleChildHeader";
            StyleChildRow.Name = "StyleChildRow";
            StyleChildOdd.Name = "StyleChildOdd";
            StyleChildEven.Name = "StyleChildEven";
            StyleFooter.Name = "StyleFooter";
            StyleFooterGroup.Name = "StyleFooterGroup";

            // Red remains only when no case below runs, because each case calls ApplyBaseStyle,
            // which sets the footer to LightGray.
            StyleFooter.BackColor = Color.Red; // default fallback

            switch (Style)
            {
                // ================= Basic (default clean) =================
                case Enumerators.ReportStyle.Basic:
                    ApplyBaseStyle(Color.White, Color.Black, Color.White, Color.LightGray);
                    break;

                // ================= Modern =================
                case Enumerators.ReportStyle.Modern:
                    ApplyBaseStyle(Color.White,
                                   Color.FromArgb(45, 45, 45),
                                   Color.FromArgb(240, 240, 240),
                                   Color.FromArgb(220, 220, 220),
                                   new Font("Segoe UI", 9, FontStyle.Regular));
                    break;

                // ================= Colorfull (strong headers) =================
                case Enumerators.ReportStyle.Colorfull:
                    // After the shared base colors, the header text is switched to white so it
                    // stays readable on the blue header background. Act, Impact and Corporate
                    // follow the same pattern with their own header colors.
                    ApplyBaseStyle(Color.White,
                                   Color.Black,
                                   Color.FromArgb(0, 120, 215),
                                   Color.FromArgb(200, 200, 200),
                                   new Font("Segoe UI", 9, FontStyle.Regular));
                    StyleParentHeader.ForeColor = Color.White;
                    StyleChildHeader.ForeColor = Color.White;
                    break;

                // ================= DarkMode =================
                case Enumerators.ReportStyle.DarkMode:
                    ApplyBaseStyle(Color.FromArgb(45, 45, 48),
                                   Color.White,
                                   Color.FromArgb(28, 28, 28),
                                   Color.FromArgb(70, 70, 70),
                                   new Font("Segoe UI", 9, FontStyle.Regular));
                    StyleParentOdd.BackColor = Color.FromArgb(50, 50, 55);
                    StyleParentEven.BackColor = Color.FromArgb(45, 45, 48);
                    StyleChildOdd.BackColor = Color.FromArgb(55, 55, 60);
                    StyleChildEven.BackColor = Color.FromArgb(50, 50, 55);
                    break;

                // ================= ACT Style =================
                case Enumerators.ReportStyle.Act:
                    ApplyBaseStyle(Color.White,
                                   Color.Black,
                                   Color.FromArgb(0, 102, 153),
                                   Color.LightGray,
                                   new Font("Segoe UI", 9, FontStyle.Regular));
                    StyleParentHeader.ForeColor = Color.White;
                    StyleChildHeader.ForeColor = Color.White;
                    break;

                // ================= Impact Style =================
                case Enumerators.ReportStyle.Impact:
                    ApplyBaseStyle(Color.White,
                                   Color.Black,
                                   Color.FromArgb(255, 102, 0),
                                   Color.FromArgb(230, 230, 230),
                                   new Font("Segoe UI", 9, FontStyle.Regular));
                    StyleParentHeader.ForeColor = Color.White;
                    StyleChildHeader.ForeColor = Color.White;
                    StyleParentOdd.BackColor = Color.FromArgb(255, 248, 240);
                    StyleChildOdd.BackColor = Color.FromArgb(255, 250, 245);
                    break;

                // ================= Corporate (navy headers + row banding) =================
                case Enumerators.ReportStyle.Corporate:
                    ApplyBaseStyle(Color.White,
                                   Color.Black,
                                   Color.FromArgb(0, 102, 153),
                                   Color.FromArgb(200, 200, 200),
                                   new Font("Segoe UI", 9, FontStyle.Regular));
                    StyleParentHeader.ForeColor = Color.White;
                    StyleChildHeader.ForeColor = Color.White;
                    StyleParentOdd.BackColor = Color.FromArgb(240, 248, 255);
                    StyleChildOdd.BackColor = Color.FromArgb(245, 250, 255);
                    break;

                // ================= Flat Clean =================
                case Enumerators.ReportStyle.FlatClean:
                    // The border color is transparent and the borders are turned off on headers
                    // and rows, so rows are separated only by padding.
                    ApplyBaseStyle(Color.White,
                                   Color.Black,
                                   Color.White,
                                   Color.Transparent,
                                   new Font("Segoe UI", 9, FontStyle.Regular));
                    StyleParentHeader.Borders = DevExpress.XtraPrinting.BorderSide.None;
                    StyleParentRow.Borders = DevExpress.XtraPrinting.BorderSide.None;
                    StyleChildRow.Borders = DevExpress.XtraPrinting.BorderSide.None;
                    break;

                // ================= High Contrast =================
                case Enumerators.ReportStyle.HighContrast:
                    ApplyBaseStyle(Color.Black,
                                   Color.White,
                                   Color.Yellow,
                                   Color.White,
                                   new Font("Segoe UI", 9, FontStyle.Bold));
                    StyleParentHeader.ForeColor = Color.Black;
                    StyleChildHeader.ForeColor = Color.Black;
                    StyleParentOdd.BackColor = Color.Black;
                    StyleParentEven.BackColor = Color.FromArgb(30, 30, 30);
                    StyleChildOdd.BackColor = Color.Black;
                    StyleChildEven.BackColor = Color.FromArgb(30, 30, 30);
                    break;
            }

            // Apply styles
            Report.StyleSheet.AddRange(new XRControlStyle[]
            {
                StyleParentHeader, StyleParentRow, StyleParentOdd, StyleParentEven,
                StyleChildHeader, StyleChildRow, StyleChildOdd, StyleChildEven,
                StyleFooter, StyleFooterGroup
            });
        }
        /// <summary>
        /// Searches all nested controls for a label named xrlblReportName. An existing label gets
        /// reportNameLabel as its text, while a newly created one gets reportFileName.
        /// CreateAiReport passes the table name and the report name as these two values.
        /// </summary>
        public static bool PopulateHeader(XtraReportAi Report, string reportNameLabel, string reportFileName)
        {
            try
            {
                XRLabel lblReportName = (XRLabel)Report.FindControl("xrlblReportName", true);
                if (lblReportName != null)
                {
                    lblReportName.Text = reportNameLabel;
                }
                else
                {
                    XRLabel xrLogin = new XRLabel();

                    xrLogin.Borders = DevExpress.XtraPrinting.BorderSide.All;
                    xrLogin.Font = new DevExpress.Drawing.DXFont("Verdana", 15.75F, DevExpress.Drawing.DXFontStyle.Bold, DevExpress.Drawing.DXGraphicsUnit.Point, new DevExpress.Drawing.DXFontAdditionalProperty[] {
                        new DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", ((byte)(0)))});
                    xrLogin.LocationFloat = new DevExpress.Utils.PointFloat(0F, 10.00001F);
                    xrLogin.Name = "xrlblReportName";
                    xrLogin.Padding = new DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100F);
                    xrLogin.SizeF = new System.Drawing.SizeF(950F, 36F);
                    xrLogin.StylePriority.UseBorders = false;
                    xrLogin.StylePriority.UseFont = false;
                    xrLogin.StylePriority.UseTextAlignment = false;
                    xrLogin.Text = reportFileName;
                    xrLogin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter;

                    // The new label is 950 by 36, placed 10 from the top of the top margin band,
                    // with all borders and centered bold text.
                    Report.Bands[BandKind.TopMargin].Controls.Add(xrLogin);
                }
                return true;
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static bool PopulateScript(XtraReportAi Report)
        {
            try
            {
                switch (Report.ScriptLanguage)
                {
                    case DevExpress.XtraReports.ScriptLanguage.VisualBasic:
                        break;
                    case DevExpress.XtraReports.ScriptLanguage.CSharp:
                        break;
                    case DevExpress.XtraReports.ScriptLanguage.JScript:
                        break;
                }
                return true;
            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Example: "SELECT [N].[NOTETEXT], N.DATE AS NoteDate, REGARDING FROM NOTE N" gives
        /// "NOTETEXT,NoteDate,REGARDING". Returns an empty string when the text is empty or has no
        /// SELECT followed by a whole-word FROM.
        /// </summary>
        public static string ExtractFieldsFromSql(string sql)
        {
            if (string.IsNullOrWhiteSpace(sql))
                return "";

            // The first SELECT and the first whole-word FROM after it are used, including ones
            // inside a subquery. The span between them is split on every
            // comma, because parentheses are not tracked here, unlike SplitSelectList.
            string upper = sql.ToUpper();
            int selectPos = upper.IndexOf("SELECT");
            System.Text.RegularExpressions.Match fromMatch = selectPos < 0 ? null : new System.Text.RegularExpressions.Regex(@"\bFROM\b").Match(upper, selectPos + 6);
            int fromPos = fromMatch != null && fromMatch.Success ? fromMatch.Index : -1;

            if (selectPos < 0 || fromPos < 0)
                return "";

            string fieldPart = sql.Substring(selectPos + 6, fromPos - (selectPos + 6));

            List<string> cleanedFields = new List<string>();

            foreach (string raw in fieldPart.Split(','))
            {
                string f = raw.Trim();
                if (string.IsNullOrWhiteSpace(f))
                    continue;

                // Handle "AS alias"
                int asPos = f.ToUpper().LastIndexOf(" AS ");
                if (asPos >= 0)
                {
                    string alias = f.Substring(asPos + 4).Trim();

                    // Remove brackets if [Alias] was used
                    alias = alias.Replace("[", "").Replace("]", "");
                    cleanedFields.Add(alias);
                    continue;
                }

                // Dotted naming (e.g., CONTACT.NAME)
                if (f.Contains("."))
                {
                    string col = f.Substring(f.LastIndexOf('.') + 1).Replace("[", "").Replace("]", "");
                    cleanedFields.Add(col);
                    continue;
                }

                // Default — remove square brackets
                f = f.Replace("[", "").Replace("]", "");
                cleanedFields.Add(f);
            }

            return string.Join(",", cleanedFields);
        }
        /// <summary>
        /// The test ignores case, and any name ending in ID counts. Examples: "ContactId" and
        /// "PAID" both return true. Null or whitespace returns false.
        /// </summary>
        public static bool IsIdField(string field)
        {
            if (string.IsNullOrWhiteSpace(field))
                return false;

            field = field.ToUpper();

            return field.EndsWith("ID")
                || field == "CONTACTID"
                || field == "COMPANYID"
                || field == "GROUPID"
                || field == "OPPORTUNITYID"
                || field == "NOTEID"
                || field == "HISTORYID"
                || field == "ACTIVITYID";
        }
        /// <summary>
        /// Names are trimmed before testing. Empty entries do not end in ID, so they are kept:
        /// "A,,B" stays "A,,B". Later splits discard the empty entries. Null or whitespace input is
        /// returned unchanged.
        /// </summary>
        public static string RemoveIdFieldsString(string columns)
        {
            if (string.IsNullOrWhiteSpace(columns))
                return columns;

            var filtered = columns
                .Split(',')
                .Select(f => f.Trim())
                .Where(f => !IsIdField(f));   // ← removes *ID columns

            return string.Join(",", filtered);
        }
        /// <summary>
        /// Returns an empty string for a null or empty list. Otherwise it joins, in their original
        /// order, the names that IsIdField does not flag.
        /// </summary>
        private static string RemoveIdFieldsList(List<ReportField> fields)
        {
            if (fields == null || !fields.Any())
                return "";

            var filtered = fields
                .Where(f => !IsIdField(f.Name))
                .Select(f => f.Name);

            return string.Join(",", filtered);
        }
        // Get the ACT data for a field of a child query (or Master) - used for finding formats
        public static System.Data.DataTable GetACTFunctionColumn(Act.UI.ActApplication hostApplication, string TableName, string Fieldname)
        {
            // Looks up the field on the requested table first. While the result stays empty, it
            // tries CONTACT, OPPORTUNITY, COMPANY, GROUP, ACTIVITY, NOTE, HISTORY and
            // PRODUCT_SERVER in that order, then the table-prefix and alias retries, stopping at
            // the first non-empty result. The table returned may still be empty, which
            // GetOrLoadMeta treats as unknown metadata.
            try
            {
                // No table name means CONTACT, the table CreateAiReport binds the report to then.
                TableName = TableName ?? "CONTACT";

                System.Data.DataTable dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, TableName, Fieldname);

                if (dtField.Rows.Count == 0) // It might not be on the actual entity so check all as a fall back
                    dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, "CONTACT", Fieldname);
                if (dtField.Rows.Count == 0) // It might not be on the actual entity so check all as a fall back
                    dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, "OPPORTUNITY", Fieldname);
                if (dtField.Rows.Count == 0) // It might not be on the actual entity so check all as a fall back
                    dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, "COMPANY", Fieldname);
                if (dtField.Rows.Count == 0) // It might not be on the actual entity so check all as a fall back
                    dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, "GROUP", Fieldname);
                if (dtField.Rows.Count == 0) // It might not be on the actual entity so check all as a fall back
                    dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, "ACTIVITY", Fieldname);
                if (dtField.Rows.Count == 0) // It might not be on the actual entity so check all as a fall back
                    dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, "NOTE", Fieldname);
                if (dtField.Rows.Count == 0) // It might not be on the actual entity so check all as a fall back
                    dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, "HISTORY", Fieldname);
                if (dtField.Rows.Count == 0) // It might not be on the actual entity so check all as a fall back
                    dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, "PRODUCT_SERVER", Fieldname);


                if (dtField.Rows.Count == 0)
                {
                    // As a last resort a table-name prefix is stripped. With table CONTACT,
                    // "CONTACTNAME" is retried as "NAME".
                    if (Fieldname.ToUpper().StartsWith(TableName.ToUpper()))
                    {
                        // Trim removes spaces left between the stripped prefix and the rest of the
                        // name. The shorter name is looked up on the requested table only.
                        string column = Fieldname.Substring(TableName.Length).Trim();  // removes the table name prefix
                        dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, TableName, column);
                    }
                }
                // Unqualify alias-qualified columns (Alias.Column → Column)
                if (dtField.Rows.Count == 0)
                {
                    // Example: "C.CITY" is retried as "CITY" against the requested table. This
                    // retry runs after the prefix retry and only if that one also found nothing.
                    if (Fieldname.Contains("."))
                    {
                        string column = Fieldname.Substring(Fieldname.LastIndexOf('.') + 1);
                        dtField = Gallanex.AI.data.ActConnectionManager.GetACTDataFieldByFunctionColumn(hostApplication, TableName, column);
                    }
                }

                return dtField;

            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Seven upper-case SQL statement keywords in a shared static array. readonly stops the
        /// field from being reassigned, but the array's elements can still be changed.
        /// </summary>
        public static readonly string[] ForbiddenSqlKeywords =
    {
        "DELETE",
        "UPDATE",
        "INSERT",
        "DROP",
        "ALTER",
        "TRUNCATE",
        "EXEC"
    };
    }
}
