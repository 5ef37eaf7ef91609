/*
 * Plain data holders that carry an AI-generated report definition and a table summary between the
 * report generator and its callers. AiReportResult collects the SQL clauses, report fields,
 * descriptive text, an optional nested scope, child queries, token counts and prompt-ambiguity
 * data parsed from one model reply. AiChildQuery holds one secondary query plus the key columns
 * that relate its rows to the main rows. AiSummaryResult holds the text summary of a returned
 * table.
 */
using Gallanex.AI.Reports;
using System.Collections.Generic;

namespace Gallanex.AI
{
    public class AiChildQuery
    {
        public string Name { get; set; }
        public string Sql { get; set; }
        /// <summary>
        /// When the model reply omits it, the generator fills this with CONTACTID, and ChildKey
        /// then falls back to the same value.
        /// </summary>
        public string ParentKey { get; set; }
        public string ChildKey { get; set; }
    }

    public class AiReportResult
    {
        public string Prompt { get; set; }

        // ===============================
        // QUERY PARTS
        // ===============================

        public string Select { get; set; }
        public string From { get; set; }
        public string GroupBy { get; set; }
        public string Having { get; set; }
        public string OrderBy { get; set; }
        public string BaseWhere { get; set; }
        public string CriteriaWhere { get; set; }
        public List<ReportField> Fields { get; set; } = new();

        // ===============================
        // METADATA
        // ===============================

        public string Description { get; set; }
        public string Insight { get; set; }

        public string Trend { get; set; }

        public string ReportFileName { get; set; }

        public string TableName { get; set; }

        // ===============================
        // STRUCTURED SCOPE
        // ===============================

        public ScopeDefinition? Scope { get; set; }

        // ===============================
        // CHILD QUERIES
        // ===============================

        public List<AiChildQuery> Children { get; set; } = new();

        // ===============================
        // TOKEN TRACKING
        // ===============================

        public int InputTokens { get; set; }
        public int OutputTokens { get; set; }
        /// <summary>
        /// Set by the generator as InputTokens plus OutputTokens, each of which is zero when the
        /// reply carries no usage data.
        /// </summary>
        public int TotalTokens { get; set; }

        // ===============================
        // GOVERNANCE / AMBIGUITY DATA
        // ===============================

        public string NormalizedPrompt { get; set; }
        public List<string> FallbackPrompts { get; set; } = new();
        public bool IsPromptAmbiguous { get; set; }
        public string AmbiguityReason { get; set; }
        public bool SafeToAutoRetry { get; set; }

        public string OriginalPrompt { get; set; }
    }

    public class ScopeDefinition
    {
        public string Entity { get; set; }
        public int Mode { get; set; }

        /// <summary>
        /// Nullable, so a scope can nest related entities to any depth or stop with none.
        /// </summary>
        public List<ScopeDefinition>? Related { get; set; }
    }

    public class AiSummaryResult
    {
        public string Summary { get; set; }
        public string Insights { get; set; }
        /// <summary>
        /// Zero when the input table is null or empty; otherwise the full row count, not only the
        /// rows sent in the preview.
        /// </summary>
        public int RowCount { get; set; }
    }
}
