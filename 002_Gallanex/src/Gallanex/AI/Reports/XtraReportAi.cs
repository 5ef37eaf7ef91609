/*
 * A DevExpress report that builds its own SQL from an AI result object holding Select, From,
 * BaseWhere, GroupBy, Having, OrderBy, Scope and child queries, runs that SQL and binds the rows
 * as its data source. LoadAiFromFile reads that object from a JSON sidecar, stores it through
 * ApplyAiResult, sets the connection details and refreshes the data; the BeforePrint handler
 * refreshes again whenever the report raises that event. RefreshDataSet goes through
 * BuildFinalSql, which joins the base WHERE, the report FilterString converted to SQL, and a scope
 * condition built from the current-ID properties or lookup lists. ResolveSqlParameters then turns
 * @-tokens into literal values or NULL. Child queries become extra tables linked to the master
 * table by DataRelations. The band-visibility flags are shared with ApplyGroupDetailVisibility,
 * which runs again after every data bind.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Drawing;
using System.Text;
using System.Text.RegularExpressions;
using System.ComponentModel;
using System.Windows.Forms;
using System.Net;
using Act.Framework.Reports;
using Gallanex.AI.managers;
using Gallanex.AI.Entity;
using Gallanex.AI.services.ai;
using Gallanex.AI.data;
using System.Net.Http;
using System.Net.Http.Headers;
using Gallanex.AI.Entity.OpenClaw;
using Gallanex.AI.Services.Repx;
using Newtonsoft.Json;
using System.Drawing.Printing;
using Gallanex.mail;
using Gallanex.Security;
using DevExpress.XtraReports.UI;
using DevExpress.Data.NetCompatibility.Extensions;
using Gallanex.Config;
using Act.Shared;

namespace Gallanex.AI.Reports
{
    /// <summary>
    /// The designer creates only TopMargin, BottomMargin and Detail bands, so the visibility code
    /// null-checks every band it looks up by kind, since other kinds may not exist.
    /// </summary>
    public class XtraReportAi : DevExpress.XtraReports.UI.XtraReport
    {
        private Enumerators.ReportType _ReportType;
        private Guid _ReportGUID;
        private ScopeDefinition _AiScope;
        /// <summary>
        /// Drives SQL building, grouping state and child queries; while it is null, BuildFinalSql
        /// returns null and RefreshDataSet binds nothing.
        /// </summary>
        private AiReportResult _AiResult;
        private DevExpress.XtraReports.UI.TopMarginBand TopMargin;
        private DevExpress.XtraReports.UI.BottomMarginBand BottomMargin;
        private DevExpress.XtraReports.UI.DetailBand Detail;

        #region Selection Properties

        /// <summary>
        /// Current IDs feed scope mode 1, an equality on one ID; CurrentContactID also replaces the
        /// current-contact tokens inside the SQL text.
        /// </summary>
        public Guid? CurrentContactID { get; set; }
        public Guid? CurrentCompanyID { get; set; }
        public Guid? CurrentOpportunityID { get; set; }
        public Guid? CurrentGroupID { get; set; }

        #endregion

        #region New Run Report Experiance Vars

        private string _emailTo = string.Empty;
        private string _emailCc = string.Empty;
        private string _emailSubject = string.Empty;
        private string _emailBody = string.Empty;
        /// <summary>
        /// These two flags are read again by ApplyGroupDetailVisibility, so later data refreshes
        /// keep honouring them.
        /// </summary>
        private bool _HideDetails = false;
        private bool _HideHeaderFooter = false;
        private string _RunCriteria = string.Empty;
        private bool _UnionReplaceAllCriteria = true;
        private bool _LockCriteria = false;
        private bool _AutorunMode = false;
        private string _Category = string.Empty;
        private string _Description = string.Empty;
        private string _Author = string.Empty;
        private Enumerators.RunCriteriaMode _SecurityRunCriteria = Enumerators.RunCriteriaMode.isDefault;
        private Enumerators.RememberRunCriteria _RememberRunCriteria = Enumerators.RememberRunCriteria.Never;
        private int _ShowDetailBands = 0;
        private int _ShowHeaderFooter = 0;
        private string _DBConnectionString = string.Empty;
        private string _DBName = string.Empty;
        private string _ReportPath = string.Empty;
        private RichTextBox RTFTextBox = new RichTextBox();
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Lookup lists feed scope mode 2 as an IN list; an empty list produces no scope condition
        /// at all, so the report is not restricted.
        /// </summary>
        public List<Guid> CurrentContactLookupIDs { get; set; } = new List<Guid>();
        public List<Guid> CurrentCompanyLookupIDs { get; set; } = new List<Guid>();
        public List<Guid> CurrentOpportunityLookupIDs { get; set; } = new List<Guid>();
        public List<Guid> CurrentGroupLookupIDs { get; set; } = new List<Guid>();

        private bool _ShowGroupDetails = true;

        /// <summary>When true the AI report shows detail rows inside grouped reports.
        /// When false only group headers and group footers are shown.</summary>
        [Browsable(true)]
        [Category("AI Report")]
        [DefaultValue(true)]
        [Description("Show detail rows inside grouped reports. Turn off to show only group headers and group footers.")]
        public bool ShowGroupDetails
        {
            get => _ShowGroupDetails;
            set
            {
                _ShowGroupDetails = value;
                // Applied at once so the toggle takes effect without waiting for a data refresh.
                ApplyGroupDetailVisibility();
            }
        }

        /// <summary>
        /// Grouping counts as on only when AiResult.GroupBy is non-blank. For example, with GroupBy
        /// "CITY", HideDetails false and ShowGroupDetails false, the detail band is hidden while
        /// group headers and footers stay visible; without GroupBy, the detail band shows whatever
        /// ShowGroupDetails says.
        /// </summary>
        public void ApplyGroupDetailVisibility()
        {
            // Detail band — show only when details are not hidden and grouping is off or the toggle is on
            var detailBand = Bands[BandKind.Detail] as DetailBand;
            // With no detail band, the group bands are left untouched too.
            if (detailBand == null) return;

            bool isGrouped = AiResult != null && !string.IsNullOrWhiteSpace(AiResult.GroupBy);
            detailBand.Visible = !_HideDetails && (!isGrouped || _ShowGroupDetails);

            // GroupHeader and GroupFooter bands show unless HideHeaderFooter is on; GroupFooter bands only in a grouped report
            foreach (GroupHeaderBand gh in Bands.OfType<GroupHeaderBand>())
                gh.Visible = !_HideHeaderFooter;

            // Footers stay hidden in an ungrouped report even when HideHeaderFooter is false,
            // unlike group headers.
            foreach (GroupFooterBand gf in Bands.OfType<GroupFooterBand>())
                gf.Visible = isGrouped && !_HideHeaderFooter;
        }

        #endregion

        #region AI Properties

        /// <summary>
        /// A plain setter that accepts null, unlike ApplyAiResult, which ignores null.
        /// </summary>
        [Browsable(false)]
        /// <summary>
        /// The entire ai json result
        /// </summary>
        public AiReportResult AiResult
        {
            get => _AiResult;
            set => _AiResult = value;
        }

        [Browsable(false)]
        public string AiResultJson { get; set; }

        [Browsable(false)]
        public ScopeDefinition AiScope
        {
            get => _AiScope;
            set => _AiScope = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The email to send to
        /// </summary>
        public string EmailTo
        {
            get => _emailTo;
            set => _emailTo = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The email CC to send to
        /// </summary>
        public string EmailCc
        {
            get => _emailCc;
            set => _emailCc = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The subject for the email when sending via email
        /// </summary>
        public string EmailSubject
        {
            get => _emailSubject;
            set => _emailSubject = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The body of the email when sendiong via email
        /// </summary>
        public string EmailBody
        {
            get => _emailBody;
            set => _emailBody = value;
        }

        [Browsable(false)]
        /// <summary>
        /// Hide the data rows of the report
        /// </summary>
        [DefaultValue(false)]
        public bool HideDetails
        {
            get => _HideDetails;
            set
            {
                _HideDetails = value;
                // Only the detail band is switched here; grouping and ShowGroupDetails are folded
                // in only when ApplyGroupDetailVisibility next runs.
                var detailBand = this.Report.Bands[BandKind.Detail];
                if (detailBand != null)
                {
                    detailBand.Visible = !value;
                }
            }
        }

        [Browsable(false)]
        /// <summary>
        /// Hide the page headers and footers of the report
        /// </summary>
        [DefaultValue(false)]
        public bool HideHeaderFooter
        {
            get => _HideHeaderFooter;
            set
            {
                _HideHeaderFooter = value;

                // Margin bands are hidden along with headers and footers. Group bands are looked
                // up one per kind here, while ApplyGroupDetailVisibility later sets every group
                // header and footer band.
                SetBandVisibility(BandKind.ReportHeader, !value);
                SetBandVisibility(BandKind.ReportFooter, !value);

                SetBandVisibility(BandKind.PageHeader, !value);
                SetBandVisibility(BandKind.PageFooter, !value);

                SetBandVisibility(BandKind.TopMargin, !value);
                SetBandVisibility(BandKind.BottomMargin, !value);

                SetBandVisibility(BandKind.GroupHeader, !value);
                SetBandVisibility(BandKind.GroupFooter, !value);
            }
        }

        /// <summary>
        /// Missing band kinds are skipped without error.
        /// </summary>
        private void SetBandVisibility(BandKind kind, bool visible)
        {
            var band = this.Report.Bands[kind];
            if (band != null)
            {
                band.Visible = visible;
            }
        }

        [Browsable(false)]
        /// <summary>
        /// Connection string
        /// </summary>
        public string DBConnectionString
        {
            get => _DBConnectionString;
            set => _DBConnectionString = value;
        }

        [Browsable(false)]
        /// <summary>
        /// Name of report database
        /// </summary>
        public string DBName
        {
            get => _DBName;
            set => _DBName = value;
        }


        [Browsable(false)]
        /// <summary>
        /// The reportType property.
        /// </summary>
        public Enumerators.ReportType ReportType
        {
            get => _ReportType;
            set => _ReportType = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The reportGUID property.
        /// </summary>
        public Guid ReportGUID
        {
            get => _ReportGUID;
            set => _ReportGUID = value == Guid.Empty ? default : value;
        }

        [Browsable(false)]
        /// <summary>
        /// The report path property. Has side effect of setting display name and name
        /// </summary>
        public string ReportPath
        {
            get => _ReportPath;
            set
            {
                _ReportPath = value;
                if (!string.IsNullOrEmpty(value))
                {
                    // For example, a path ending in "Sales.repx" gives the DisplayName "Sales" and
                    // the Name "SALES.REPX"; a null or empty path leaves both names unchanged.
                    this.DisplayName = Path.GetFileNameWithoutExtension(value);
                    this.Name = Path.GetFileName(value).ToUpper();
                }
            }
        }

        [Browsable(false)]
        /// <summary>
        /// The reports category property.
        /// </summary>
        public string Category
        {
            get => _Category;
            set => _Category = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The report description property.
        /// </summary>
        public string Description
        {
            get => _Description;
            set => _Description = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The report author property.
        /// </summary>
        public string Author
        {
            get => _Author;
            set => _Author = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The whether to show the detail bands on the report when ran from the report manager property.
        /// </summary>
        public int ShowDetailBands
        {
            get => _ShowDetailBands;
            set => _ShowDetailBands = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The whether to show the header and footer bands on the report when ran from the report manager property.
        /// </summary>
        public int ShowHeaderFooter
        {
            get => _ShowHeaderFooter;
            set => _ShowHeaderFooter = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The remember criteria property.
        /// </summary>
        public Enumerators.RememberRunCriteria RememberRunCriteria
        {
            get => _RememberRunCriteria;
            set => _RememberRunCriteria = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The run criteria mode property.
        /// </summary>
        public Enumerators.RunCriteriaMode RunCriteriaMode
        {
            get => _SecurityRunCriteria;
            set => _SecurityRunCriteria = value;
        }

        [Browsable(true)]
        [Category("Data"), DefaultValue(true)]
        [Description("Does the run report criteria replace all the 'Where' clause in all UNIONS. 'False' replace only the last one.")]
        /// <summary>
        /// The union replace all criteria property.
        /// </summary>
        public bool UnionReplaceAllCriteria
        {
            get => _UnionReplaceAllCriteria;
            set => _UnionReplaceAllCriteria = value;
        }

        [Browsable(true),
        Category("Data"), DefaultValue(false)]
        [Description("Lock the WHERE caluse so the users can not adjust the criteria when running the report.")]
        /// <summary>
        /// The lock criteria property.
        /// </summary>
        public bool LockCriteria
        {
            get => _LockCriteria;
            set => _LockCriteria = value;
        }

        [Browsable(false)]
        /// <summary>
        /// The persisted runtime or designed criteria (set from Report Manager properties dialog).
        /// </summary>
        public string RunCriteria
        {
            get => _RunCriteria;
            set => _RunCriteria = value;
        }

        /// <summary>
        /// When true, RefreshDataSet returns immediately, so BeforePrint never queries the
        /// database.
        /// </summary>
        [Browsable(false)]
        public bool IsDesignModeSafe { get; set; } = false;

        #endregion

        #region Refresh Logic

        public XtraReportAi()
        {
            // Builds the bands and wires BeforePrint to the data refresh.
            InitializeComponent();
        }

        #region Refresh Logic — Parameter Resolution

        /// <summary>
        /// Replaces @CurrentContactID (and other @params) with real values before execution.
        /// Falls back to NULL for any unresolved @param so the SQL at least executes.
        /// </summary>
        private string ResolveSqlParameters(string sql)
        {
            // Null or blank SQL is returned unchanged, so callers may get null back.
            if (string.IsNullOrWhiteSpace(sql)) return sql;

            // Resolve @CurrentContactID / @CurrentContactId / @@CONTACTID
            // These are always the "current" contact, distinct from @ContactID lookup lists
            if (CurrentContactID.HasValue)
            {
                // The GUID becomes a single-quoted SQL literal.
                string val = $"'{CurrentContactID.Value}'";
                // Matches @CurrentContactID and @Current_ContactID in any case; the \b stops a
                // longer name such as @CurrentContactIDs from matching.
                sql = Regex.Replace(sql, @"@CURRENT_?CONTACTID\b", val, RegexOptions.IgnoreCase);
                // Also covers @ContactID and @@ContactID. When CurrentContactID has no value, none
                // of these tokens are replaced here and the catch-all turns them into NULL.
                sql = Regex.Replace(sql, @"@{1,2}CONTACTID\b", val, RegexOptions.IgnoreCase);
            }

            // Catch-all: anything still unresolved becomes NULL so SQL is always valid
            sql = Regex.Replace(sql, @"'(?:[^']|'')*'|@\w+",
                m => m.Value.StartsWith("'") ? m.Value : "NULL", RegexOptions.IgnoreCase);

            // The catch-all matched quoted literals first, including doubled quotes, and kept them
            // unchanged, so "X = @Owner AND N = 'A@1'" becomes "X = NULL AND N = 'A@1'".
            return sql;
        }

        #endregion

        /// <summary>
        /// BuildFinalSql passes FilterString through ConverterCriteriaToSql.Convert, so the
        /// argument must be in the form that converter accepts, not necessarily raw SQL.
        /// </summary>
        public void RefreshDataSet(string whereclause)
        {
            this.FilterString = whereclause;
            RefreshDataSet();
        }

        public void RefreshDataSet()
        {
            if (IsDesignModeSafe) return;
            // Declared outside the try so the catch can include the SQL built so far in its
            // message.
            string sql = null;

            try
            {
                // The silent returns here and below keep whatever DataSource was bound before.
                if (string.IsNullOrWhiteSpace(DBConnectionString))
                    return;

                sql = BuildFinalSql();
                if (string.IsNullOrWhiteSpace(sql))
                    return;

                // BuildFinalSql resolved only the WHERE part; this pass covers the whole
                // statement, including SELECT, FROM and the other clauses.
                sql = ResolveSqlParameters(sql);
                // Turns the bracket identifier quoting emitted by BuildScopeCondition into
                // double-quoted identifiers; it runs after every part has been joined.
                sql = sql.Replace("[", "\"").Replace("]", "\"");

                // With no child queries, a single table is bound directly.
                if (AiResult?.Children == null || AiResult.Children.Count == 0)
                {
                    var dt = Gallanex.AI.data.ActConnectionManager.ExecuteQuery(
                        DBConnectionString,
                        sql,
                        AiResult?.TableName ?? "CONTACT",
                        300);

                    // These exceptions are caught below and rethrown wrapped, with the SQL text
                    // attached.
                    if (dt == null) throw new Exception("DataTable is NULL");
                    if (dt.Columns.Count == 0) throw new Exception("DataTable has no columns");

                    // The table name is set explicitly so that DataMember matches the table inside
                    // the DataSet.
                    dt.TableName = AiResult?.TableName ?? "CONTACT";

                    var _ds = new DataSet();
                    _ds.Tables.Add(dt);

                    base.DataSource = _ds;
                    base.DataMember = dt.TableName;
                    // Reapplied after binding because a new AiResult may have switched grouping on
                    // or off.
                    ApplyGroupDetailVisibility();
                    return;
                }

                // Master-detail path: the master table and every non-blank child table go into one
                // DataSet.
                var dataSet = new DataSet();

                var master = Gallanex.AI.data.ActConnectionManager.ExecuteQuery(
                    DBConnectionString,
                    sql,
                    AiResult?.TableName ?? "CONTACT",
                    300);

                if (master == null) throw new Exception("Master DataTable is NULL");
                if (master.Columns.Count == 0) throw new Exception("Master DataTable has no columns");

                master.TableName = AiResult?.TableName ?? "CONTACT";
                dataSet.Tables.Add(master);

                foreach (var child in AiResult.Children)
                {
                    // A child with blank SQL gets no table and no relation.
                    if (string.IsNullOrWhiteSpace(child.Sql))
                        continue;

                    string childSql = child.Sql;
                    // Child SQL does not pass through BuildFinalSql: it gets parameter resolution
                    // but no FilterString, BaseWhere or scope condition.
                    childSql = ResolveSqlParameters(childSql);

                    // The check runs after parameter resolution; matching is case-insensitive, and
                    // any hit aborts the whole refresh.
                    if (childSql.Contains("C.CONTACTID", StringComparison.OrdinalIgnoreCase))
                        throw new Exception("Invalid alias detected in child SQL: C.CONTACTID");

                    childSql = childSql.Replace("[", "\"").Replace("]", "\"");

                    var childDt = Gallanex.AI.data.ActConnectionManager.ExecuteQuery(
                        DBConnectionString,
                        childSql,
                        child.Name,
                        300);

                    if (childDt == null) throw new Exception($"Child table '{child.Name}' is NULL");
                    if (childDt.Columns.Count == 0) throw new Exception($"Child table '{child.Name}' has no columns");

                    childDt.TableName = child.Name;
                    // The DataSet rejects two tables with the same name, so children must have
                    // distinct names.
                    dataSet.Tables.Add(childDt);

                    // The key checks run after the child table has been added. A failure throws,
                    // the DataSet is discarded and the earlier DataSource stays bound.
                    if (!master.Columns.Contains(child.ParentKey))
                        throw new Exception($"Master missing key: {child.ParentKey}");

                    if (!childDt.Columns.Contains(child.ChildKey))
                        throw new Exception($"Child '{child.Name}' missing key: {child.ChildKey}");

                    // The relation name joins both table names, for example "CONTACT_Notes".
                    // Passing false creates no constraints, so child rows whose key has no master
                    // match do not throw.
                    dataSet.Relations.Add(
                        $"{master.TableName}_{child.Name}",
                        master.Columns[child.ParentKey],
                        childDt.Columns[child.ChildKey],
                        false
                    );
                }

                base.DataSource = dataSet;
                // The master table is the data member, so the detail band iterates master rows and
                // reaches child rows through the relations.
                base.DataMember = master.TableName;
                ApplyGroupDetailVisibility();
            }
            catch (Exception ex)
            {
                throw new Exception(
                    $"RefreshDataSet failed.\n\nSQL:\n{sql}",
                    ex
                );
            }
        }

        /// <summary>
        /// Returns SQL text without running it, and has no design-mode or connection check and no
        /// bracket conversion. When children exist, it returns the first child with non-blank SQL
        /// instead of the master SQL, or an empty string when every child is blank.
        /// </summary>
        public string GetSQL()
        {
            string sql = null;

            try
            {
                sql = BuildFinalSql();
                // Yields null when AiResult is null, because ResolveSqlParameters passes null
                // through.
                sql = ResolveSqlParameters(sql);

                if (AiResult?.Children == null || AiResult.Children.Count == 0)
                {
                    return sql;
                }

                foreach (var child in AiResult.Children)
                {
                    if (string.IsNullOrWhiteSpace(child.Sql))
                        continue;

                    string childSql = child.Sql;
                    childSql = ResolveSqlParameters(childSql);

                    if (childSql.Contains("C.CONTACTID", StringComparison.OrdinalIgnoreCase))
                        throw new Exception("Invalid alias detected in child SQL: C.CONTACTID");

                    return childSql;
                }

                return string.Empty;
            }
            catch (Exception ex)
            {
                throw new Exception(
                    $"GetSQL failed.\n\nSQL:\n{sql}",
                    ex
                );
            }
        }


        #endregion


        private void XtraReportAi_BeforePrint(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Refreshes on every BeforePrint, so each preview or print runs the queries again.
            RefreshDataSet();
        }

        /// <summary>
        /// A null result is ignored and the previous one kept. No data refresh happens here.
        /// </summary>
        public void ApplyAiResult(AiReportResult result)
        {
            if (result == null)
                return;

            AiResult = result;
        }

        #region Label Renderer

        // For memo / rich text values — use this in Detail.BeforePrint
        public string GetMemoValue(object value, bool forcePlainText = false)
        {
            // Checks RTF first, then HTML, then falls back to plain text; null or whitespace gives
            // an empty string.
            if (value == null)
                return "";

            string s = value.ToString().Trim();

            if (string.IsNullOrWhiteSpace(s))
                return "";

            // -----------------------------
            // RTF DETECTION
            // -----------------------------
            if (s.StartsWith(@"{\rtf", StringComparison.OrdinalIgnoreCase))
            {
                // Raw RTF is returned so a rich-text control can render it with its formatting.
                if (!forcePlainText)
                    return s; // ✅ preserve formatting

                try
                {
                    // The RichTextBox parses the RTF, and its Text property gives the content
                    // without markup.
                    using (var rtb = new RichTextBox())
                    {
                        rtb.Rtf = s;
                        return rtb.Text.Trim();
                    }
                }
                catch
                {
                    // Unparseable RTF yields an empty string rather than an exception.
                    return ""; // safe fallback
                }
            }

            // -----------------------------
            // HTML DETECTION
            // -----------------------------
            if (s.Contains("<") && s.Contains(">"))
            {
                // Any value containing both < and > counts as HTML, so "a < b > c" loses "< b >"
                // and becomes "a  c".
                try
                {
                    // The non-greedy pattern strips each tag on its own; "<b>Tom &amp; Ann</b>"
                    // becomes "Tom & Ann" after decoding.
                    string text = Regex.Replace(s, "<.*?>", "");

                    text = WebUtility.HtmlDecode(text).Trim();

                    if (string.IsNullOrWhiteSpace(text))
                        return "";

                    return text;
                }
                catch
                {
                    return ""; // avoids breaking reports
                }
            }

            // -----------------------------
            // PLAIN TEXT
            // -----------------------------
            return s;
        }

        /// <summary>
        /// Order matters: the path is set first, and the connection is set before RefreshDataSet,
        /// which returns without querying when the connection string is blank. The sidecar path is
        /// the full report path plus ".ai", as in "Sales.repx.ai". A missing or blank sidecar keeps
        /// the current AiResult, and JSON errors propagate.
        /// </summary>
        public void LoadAiFromFile(string repxPath, string connectionString, string databaseName)
        {
            try
            {
                this.ReportPath = repxPath;              // important for sidecar
                string aiPath = repxPath + ".ai";        // sidecar file

                if (File.Exists(aiPath))
                {
                    var json = File.ReadAllText(aiPath);

                    if (!string.IsNullOrWhiteSpace(json))
                    {

                        var ai = Newtonsoft.Json.JsonConvert.DeserializeObject<AiReportResult>(json);

                        if (ai != null)
                        {
                            ApplyAiResult(ai);
                        }
                    }
                }

                // set connection info
                this.DBConnectionString = connectionString;
                this.DBName = databaseName;

                // 🔥 IMPORTANT: execute SQL
                this.RefreshDataSet();
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion


        #region Filtering Logic

        /// <summary>
        /// Example: with BaseWhere "C.STATUS = 'A'", an empty FilterString, CONTACT scope mode 1
        /// and From "CONTACT C", the result is "(C.STATUS = 'A') AND (C.[CONTACTID] =
        /// '&lt;id&gt;')" under a WHERE line.
        /// </summary>
        private string BuildFinalSql()
        {
            if (AiResult == null)
                return null;

            string runCriteria =
                ConverterCriteriaToSql.Convert(this.FilterString, null);

            // The scope comes from AiResult.Scope.
            string scopeWhere = BuildScopeWhere(AiResult.Scope);

            string finalWhere = CombineWhere(
                AiResult.BaseWhere,
                runCriteria,
                scopeWhere
            );

            // resolve parameters in place
            finalWhere = ResolveSqlParameters(finalWhere);

            return BuildSql(AiResult, finalWhere);
        }

        #region Scope

        /// <summary>
        /// A null scope or mode 3 adds no condition. For CONTACT, the FROM text is tested by
        /// substring in the order shown, so the first listed table that appears wins, and the FROM
        /// must use that fixed alias (CA, CO, CN or CH) for the condition to bind.
        /// </summary>
        private string BuildScopeWhere(ScopeDefinition scope)
        {
            if (scope == null || scope.Mode == 3)
                return string.Empty;

            // Both values are upper-cased so the comparisons ignore case.
            string from = AiResult?.From?.ToUpper() ?? "";
            string entity = scope.Entity?.ToUpper() ?? "";

            if (entity == "CONTACT")
            {
                if (from.Contains("CONTACT_ACTIVITY"))
                    return BuildScopeCondition(
                        "CA",
                        "CONTACTID",
                        CurrentContactID,
                        CurrentContactLookupIDs,
                        scope.Mode
                    );

                else if (from.Contains("CONTACT_OPPORTUNITY"))
                    return BuildScopeCondition(
                        "CO",
                        "CONTACTID",
                        CurrentContactID,
                        CurrentContactLookupIDs,
                        scope.Mode
                    );

                else if (from.Contains("CONTACT_NOTE"))
                    return BuildScopeCondition(
                        "CN",
                        "CONTACTID",
                        CurrentContactID,
                        CurrentContactLookupIDs,
                        scope.Mode
                    );

                else if (from.Contains("CONTACT_HISTORY"))
                    return BuildScopeCondition(
                        "CH",
                        "CONTACTID",
                        CurrentContactID,
                        CurrentContactLookupIDs,
                        scope.Mode
                    );

                else
                {
                    string alias = GetAlias();

                    return BuildScopeCondition(
                        alias,
                        "CONTACTID",
                        CurrentContactID,
                        CurrentContactLookupIDs,
                        scope.Mode
                    );
                }
            }

            // COMPANY, OPPORTUNITY and GROUP use the alias read from the FROM text; any other
            // entity adds no condition.
            string aliasearly = GetAlias();

            switch (entity)
            {
                case "COMPANY":
                    return BuildScopeCondition(
                        aliasearly,
                        "COMPANYID",
                        CurrentCompanyID,
                        CurrentCompanyLookupIDs,
                        scope.Mode
                    );

                case "OPPORTUNITY":
                    return BuildScopeCondition(
                        aliasearly,
                        "OPPORTUNITYID",
                        CurrentOpportunityID,
                        CurrentOpportunityLookupIDs,
                        scope.Mode
                    );

                case "GROUP":
                    return BuildScopeCondition(
                        aliasearly,
                        "GROUPID",
                        CurrentGroupID,
                        CurrentGroupLookupIDs,
                        scope.Mode
                    );
            }

            return string.Empty;
        }


        /// <summary>
        /// Mode 1 needs a current ID, and mode 2 needs a non-empty list; anything else returns an
        /// empty string, which means no restriction. Example: alias C, mode 2 with two IDs gives
        /// "C.[CONTACTID] IN ('g1','g2')".
        /// </summary>
        private string BuildScopeCondition(
           string alias,
           string field,
           Guid? currentId,
           List<Guid> lookupIds,
           int mode)
        {
            if (mode == 1 && currentId.HasValue)
                return $"{alias}.[{field}] = '{currentId}'";

            if (mode == 2 && lookupIds != null && lookupIds.Count > 0)
            {
                var values = string.Join(",",
                    lookupIds.Select(id => $"'{id}'"));

                return $"{alias}.[{field}] IN ({values})";
            }

            return string.Empty;
        }

        /// <summary>
        /// Builds an EXISTS subquery over a bridge table aliased b, matching b.bridgeKey to
        /// alias.targetKey and filtering b.sourceKey. It follows the same mode and empty-input
        /// rules as BuildScopeCondition.
        /// </summary>
        private string BuildExistsScope(
    string bridgeTable,
    string bridgeKey,
    string alias,
    string targetKey,
    Guid? currentId,
    List<Guid> lookupIds,
    string sourceKey,
    int mode)
        {
            if (mode == 1 && currentId.HasValue)
            {
                return $"EXISTS (SELECT 1 FROM {bridgeTable} b WHERE b.[{bridgeKey}] = {alias}.[{targetKey}] AND b.[{sourceKey}] = '{currentId}')";
            }

            if (mode == 2 && lookupIds != null && lookupIds.Count > 0)
            {
                var values = string.Join(",",
                    lookupIds.Select(id => $"'{id}'"));

                return $"EXISTS (SELECT 1 FROM {bridgeTable} b WHERE b.[{bridgeKey}] = {alias}.[{targetKey}] AND b.[{sourceKey}] IN ({values}))";
            }

            return string.Empty;
        }


        /// <summary>
        /// Splits only on spaces. "CONTACT AS C" and "CONTACT C" both give "C"; "CONTACT JOIN X"
        /// gives "CONTACT" because JOIN is a keyword; a blank FROM gives "t".
        /// </summary>
        private string GetAlias()
        {
            if (string.IsNullOrWhiteSpace(AiResult?.From))
                return "t";

            var parts = AiResult.From.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);

            string[] joinWords = { "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "CROSS", "OUTER", "ON", "WHERE" };

            // FROM CONTACTS AS C
            if (parts.Length >= 3 && parts[1].Equals("AS", StringComparison.OrdinalIgnoreCase))
                return parts[2];

            // FROM CONTACTS C
            if (parts.Length >= 2 && !joinWords.Contains(parts[1].ToUpperInvariant()))
                return parts[1];

            // fallback: the table name itself
            return parts[0];
        }


        /// <summary>
        /// Each part is wrapped in parentheses so an OR inside one part cannot leak: "A OR B" and
        /// "X" give "(A OR B) AND (X)". If every part is blank, the result is empty.
        /// </summary>
        private string CombineWhere(params string[] parts)
        {
            // strips empty parts
            var list = parts
                .Where(p => !string.IsNullOrWhiteSpace(p))
                .Select(p => "(" + p + ")")
                .ToList();

            return list.Count == 0 ? "" : string.Join(" AND ", list);
        }

        #endregion

        #region SQL Builder

        /// <summary>
        /// Clauses go in SQL order, one per line. WHERE is left out when there is no condition, and
        /// HAVING is appended whenever it is set, whether or not GROUP BY was emitted.
        /// </summary>
        private string BuildSql(AiReportResult ai, string finalWhere)
        {
            StringBuilder sb = new StringBuilder();

            sb.AppendLine("SELECT " + ai.Select);
            sb.AppendLine("FROM " + ai.From);

            if (!string.IsNullOrWhiteSpace(finalWhere))
                sb.AppendLine("WHERE " + finalWhere);

            // Only apply GroupBy when the query actually has aggregate columns.
            // Applying GROUP BY to a plain SELECT * (no COUNT/SUM/AVG) produces
            // a syntax error and kills the entire query.
            if (!string.IsNullOrWhiteSpace(ai.GroupBy) && HasAggregate(ai.Select))
                sb.AppendLine("GROUP BY " + ai.GroupBy);

            if (!string.IsNullOrWhiteSpace(ai.Having))
                sb.AppendLine("HAVING " + ai.Having);

            if (!string.IsNullOrWhiteSpace(ai.OrderBy))
                sb.AppendLine("ORDER BY " + ai.OrderBy);

            return sb.ToString();
        }

        /// <summary>
        /// A plain substring test, so a space before the parenthesis, as in "COUNT (*)", is not
        /// detected.
        /// </summary>
        private static bool HasAggregate(string select)
        {
            if (string.IsNullOrWhiteSpace(select)) return false;
            string upper = select.ToUpperInvariant();
            return upper.Contains("COUNT(") || upper.Contains("SUM(")
                || upper.Contains("AVG(") || upper.Contains("MIN(")
                || upper.Contains("MAX(");
        }

        #endregion

        #endregion

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #region Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            DevExpress.XtraReports.UI.XRWatermark xrWatermark1 = new DevExpress.XtraReports.UI.XRWatermark();
            TopMargin = new DevExpress.XtraReports.UI.TopMarginBand();
            BottomMargin = new DevExpress.XtraReports.UI.BottomMarginBand();
            Detail = new DevExpress.XtraReports.UI.DetailBand();
            ((System.ComponentModel.ISupportInitialize)this).BeginInit();
            // 
            // TopMargin
            // 
            TopMargin.HeightF = 50F;
            TopMargin.Name = "TopMargin";
            // 
            // BottomMargin
            // 
            BottomMargin.HeightF = 50F;
            BottomMargin.Name = "BottomMargin";
            // 
            // Detail
            // 
            Detail.HeightF = 0.7900005F;
            Detail.Name = "Detail";
            // 
            // XtraReportAi
            // 
            Bands.AddRange(new DevExpress.XtraReports.UI.Band[] { TopMargin, BottomMargin, Detail });
            Font = new DevExpress.Drawing.DXFont("Segoe UI", 9.75F);
            Margins = new DevExpress.Drawing.DXMargins(50F, 50F, 50F, 50F);
            Version = "25.2";
            xrWatermark1.Id = "Watermark1";
            Watermarks.AddRange(new DevExpress.XtraPrinting.Drawing.Watermark[] { xrWatermark1 });
            BeforePrint += XtraReportAi_BeforePrint;
            ((System.ComponentModel.ISupportInitialize)this).EndInit();

        }

        #endregion
    }

}
