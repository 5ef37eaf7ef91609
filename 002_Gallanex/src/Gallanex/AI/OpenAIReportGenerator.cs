/*
 * Turns a natural-language request into a validated SQL report definition by calling the OpenAI
 * responses endpoint, and separately asks the same model to summarize a result table.
 * GenerateReportAsync warms a metadata provider, adds custom entities to the shared static
 * primary-entity set, assembles a system prompt from rule text and per-entity schema, posts it
 * with retries, then parses the JSON reply, validates the rebuilt SQL and maps clauses, child
 * queries and fields into an AiReportResult. GenerateSummaryAsync sends a capped row preview from
 * BuildResultPreview and reads back summary and insights. Both calls share one HttpClient whose
 * model and bearer key are fixed at construction.
 */
using Act.Framework;
using Gallanex.AI.configs;
using Gallanex.AI.helpers;
using Gallanex.AI.Managers;
using Gallanex.AI.Reports;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Security.Policy;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Threading.Tasks;

namespace Gallanex.AI
{
    public class OpenAIReportGenerator
    {
        /// <summary>
        /// Created once per generator with a fixed base address, a 120-second timeout and the
        /// bearer header, so every request from this instance reuses them.
        /// </summary>
        private readonly HttpClient _httpClient;
        private readonly string _model;

        /// <summary>
        /// Reads the model name and API key once; later changes to either are not seen by an
        /// existing instance.
        /// </summary>
        public OpenAIReportGenerator()
        {
            _model = API.GetModelReport();

            _httpClient = new HttpClient
            {
                BaseAddress = new Uri("https://api.openai.com/v1/"),
                Timeout = TimeSpan.FromSeconds(120)
            };

            _httpClient.DefaultRequestHeaders.Authorization =
                new AuthenticationHeaderValue("Bearer", API.GetOpenAiApiKey());
        }

        /// <summary>
        /// Runs the whole prompt-to-report pipeline. A null, empty or whitespace prompt throws
        /// ArgumentException; reply and validation failures surface as OpenAiException carrying the
        /// raw reply and the prompt, a client timeout on the last attempt as TimeoutException, and
        /// a network error on the last attempt as the original HttpRequestException.
        /// </summary>
        public async Task<AiReportResult> GenerateReportAsync(ActFramework hostFramework, string userPrompt, string defaultEntity, CancellationToken cancellationToken = default)
        {

            if (string.IsNullOrWhiteSpace(userPrompt))
                throw new ArgumentException("Prompt cannot be empty.");


            // Metadata provider
            var metadataProvider = new ImpactMetadataProvider(hostFramework);
            // Warmed before any entity list, join rule or schema is read, so the calls below work
            // from loaded metadata.
            metadataProvider.Warm();

            var customEntities = metadataProvider.GetCustomEntities();

            // Each custom entity goes into the static set, so it stays registered across calls and
            // instances; a repeated name adds nothing.
            foreach (var entity in customEntities)
            {

                RegisterPrimaryEntity(entity.Name);
            }

            // Each rule and schema string is inserted verbatim into the system prompt under its
            // own heading below.
            var joinRules = metadataProvider.BuildJoinRules();
            var contactRules = metadataProvider.BuildSqlSchema("Contact");
            var companyRules = metadataProvider.BuildSqlSchema("Company");
            var opportunityRules = metadataProvider.BuildSqlSchema("Opportunity");
            var groupRules = metadataProvider.BuildSqlSchema("Group");
            var activityRules = metadataProvider.BuildSqlSchema("Activity");
            var noteRules = metadataProvider.BuildSqlSchema("Note");
            var historyRules = metadataProvider.BuildSqlSchema("History");

            // The rule text is loaded by resource name, and its placeholders are replaced with the
            // local date, year, time and time-zone id so the model can resolve relative dates.
            var StrictExecutionRules = Rules.GetFile("Gallanex.AI.rules.StrictSqlRules.txt");

            // One DateTime.Now reading feeds every placeholder, so date, year and time stay
            // consistent within a single prompt.
            var now = DateTime.Now;
            var tz = TimeZoneInfo.Local;

            StrictExecutionRules = StrictExecutionRules
                .Replace("{CURRENT_DATE_yyyy-MM-dd}", now.ToString("yyyy-MM-dd"))
                .Replace("{CURRENT_YEAR}", now.Year.ToString())
                .Replace("{CURRENT_LOCAL_TIME_HH:mm:ss}", now.ToString("HH:mm:ss"))
                .Replace("{CURRENT_TIME_ZONE_ID}", tz.Id);

            var systemPrompt = $@"
                                        {StrictExecutionRules}

                                        {joinRules}

                                        ============================================================
                                        CRM DATA SCHEMA DEFINITIONS
                                        ============================================================

                                        ------------------------------------------------------------
                                        CONTACT FIELD DEFINITIONS
                                        ------------------------------------------------------------
                                        {contactRules}

                                        ------------------------------------------------------------
                                        COMPANY FIELD DEFINITIONS
                                        ------------------------------------------------------------
                                        {companyRules}

                                        ------------------------------------------------------------
                                        GROUP FIELD DEFINITIONS
                                        ------------------------------------------------------------
                                        {groupRules}

                                        ------------------------------------------------------------
                                        OPPORTUNITY FIELD DEFINITIONS
                                        ------------------------------------------------------------
                                        {opportunityRules}

                                        ------------------------------------------------------------
                                        ACTIVITY FIELD DEFINITIONS
                                        ------------------------------------------------------------
                                        {activityRules}

                                        ------------------------------------------------------------
                                        NOTE FIELD DEFINITIONS
                                        ------------------------------------------------------------
                                        {noteRules}

                                        ------------------------------------------------------------
                                        HISTORY FIELD DEFINITIONS
                                        ------------------------------------------------------------
                                        {historyRules}
                                    ";

            // Empty when no default entity is given, in which case the system prompt only gains
            // two trailing line breaks.
            var defaultEntityContext = BuildDefaultEntityContext(defaultEntity);

            systemPrompt = systemPrompt + "\r\n\r\n" + defaultEntityContext;

            // Temperature 0 asks for the least varied output for the SQL reply, and the reply is
            // capped at 2048 output tokens.
            var requestBody = new
            {
                model = _model,
                temperature = 0,
                max_output_tokens = 2048,
                input = new[]
                {
                    new
                    {
                        role = "system",
                        content = new[]
                        {
                            new
                            {
                                type = "input_text",
                                text = systemPrompt
                            }
                        }
                    },
                    new
                    {
                        role = "user",
                        content = new[]
                        {
                            new
                            {
                                type = "input_text",
                                text = userPrompt
                            }
                        }
                    }
                }
            };

            // Serialized once; a new StringContent is built on each attempt because the using
            // declaration disposes it at the end of every loop pass.
            var serialized = JsonConvert.SerializeObject(requestBody);

            HttpResponseMessage? response = null;
            string? responseJson = null;

            // -------------------------------------------------------
            // Retry Logic (timeouts + 429 + 5xx)
            // -------------------------------------------------------
            int maxRetries = 3;
            // Backoff doubles after each failure. Tracing three 429 replies: attempt 1 waits 1000
            // ms, attempt 2 waits 2000 ms, and attempt 3 throws instead of waiting.
            int delayMs = 1000;

            for (int attempt = 1; attempt <= maxRetries; attempt++)
            {
                try
                {
                    using var content = new StringContent(
                        serialized,
                        System.Text.Encoding.UTF8,
                        "application/json");

                    // The caller's token is passed to the send and to each delay; reading the body
                    // takes no token.
                    response = await _httpClient.PostAsync("responses", content, cancellationToken);
                    responseJson = await response.Content.ReadAsStringAsync();

                    if (response.IsSuccessStatusCode)
                        break;

                    // Only 429 and 5xx statuses are retried; any other non-success status throws
                    // OpenAiException at once without further attempts.
                    if (response.StatusCode == (System.Net.HttpStatusCode)429 ||
                        ((int)response.StatusCode >= 500))
                    {
                        if (attempt == maxRetries)
                            throw new OpenAiException("OpenAI returned an invalid response.", responseJson, userPrompt);

                        await Task.Delay(delayMs, cancellationToken);
                        delayMs *= 2;
                        continue;
                    }

                    throw new OpenAiException(
                        $"OpenAI error:",
                        responseJson, userPrompt);
                }
                catch (TaskCanceledException) when (!cancellationToken.IsCancellationRequested)
                {
                    // Reached when the HttpClient timeout cancels the request rather than the
                    // caller; a caller cancellation fails the filter and propagates unchanged.
                    if (attempt == maxRetries)
                        throw new TimeoutException("OpenAI request timed out.");

                    await Task.Delay(delayMs, cancellationToken);
                    delayMs *= 2;
                }
                catch (HttpRequestException)
                {
                    // Network-level failures retry with the same doubling delay and rethrow the
                    // original exception after the third attempt.
                    if (attempt == maxRetries)
                    {
                        throw;
                    }

                    await Task.Delay(delayMs, cancellationToken);
                    delayMs *= 2;
                }
            }

            if (response == null)
                throw new OpenAiException("OpenAI request failed", responseJson, userPrompt);

            var json = JObject.Parse(responseJson);

            // The reply nests text under output[].content[]; the first content item of type
            // output_text is taken as the model's answer.
            var output = json["output"]?
                            .SelectMany(o => o["content"] ?? new JArray())
                            .FirstOrDefault(c => c["type"]?.ToString() == "output_text")?["text"]?.ToString();

            if (string.IsNullOrWhiteSpace(output))
                throw new OpenAiException("OpenAI returned empty response", responseJson, userPrompt);

            // Absent usage data yields zero counts instead of an error.
            var inputTokens = json["usage"]?["input_tokens"]?.Value<int>() ?? 0;
            var outputTokens = json["usage"]?["output_tokens"]?.Value<int>() ?? 0;

            JObject resultObj;

            try
            {
                // The answer text is parsed as is and must be a single JSON object; any parse
                // error becomes an OpenAiException with the raw reply.
                resultObj = JObject.Parse(output);
            }
            catch
            {
                throw new OpenAiException("AI response was not valid JSON:\n", responseJson, userPrompt);
            }

            // Extract new ambiguity / normalization fields
            var normalizedPrompt = resultObj["normalizedPrompt"]?.ToString() ?? "";

            // The ambiguity fields are optional: absent values become empty text, an empty list or
            // false, and blank fallback entries are dropped.
            var fallbackPrompts = (resultObj["fallbackPrompts"] as JArray)?
                .Select(x => x.ToString())
                .Where(x => !string.IsNullOrWhiteSpace(x))
                .ToList() ?? new List<string>();

            var isPromptAmbiguous = resultObj["isPromptAmbiguous"]?.Value<bool>() ?? false;
            var ambiguityReason = resultObj["reason"]?.ToString() ?? "";
            var safeToAutoRetry = resultObj["safeToAutoRetry"]?.Value<bool>() ?? false;

            string sql = string.Empty;

            try
            {
                // Structure is checked, the clauses are rebuilt into one statement with the
                // model's where clause as the filter, normalized against the metadata and checked
                // again; SQL validation errors are rewrapped with their details, other errors with
                // the partial SQL in Source.
                AiResultValidator.ValidateStructure(resultObj);

                var ai = AiResultValidator.MapToAiReportResult(resultObj, userPrompt);

                sql = BuildSqlFromResult(ai, ai.BaseWhere);

                sql = AiResultValidator.NormalizeSql(sql, metadataProvider);

                AiResultValidator.ValidateFinalSql(sql, metadataProvider);

            }
            catch (SqlValidationException exSQL)
            {
                var aiEx = new OpenAiException("ValidateStructure failed.", responseJson, userPrompt);
                aiEx.DiagnosticDetails = exSQL.ToString();
                throw aiEx;

            }
            catch
            {
                var AiEx = new OpenAiException("ValidateStructure failed.", responseJson, userPrompt);
                AiEx.Source = sql;
                throw AiEx;
            }

            // The clauses for the result object are read again from the raw reply; missing ones
            // become empty text, and only SELECT and FROM are required.
            var select = resultObj["select"]?.ToString() ?? "";
            var from = resultObj["from"]?.ToString() ?? "";
            var baseWhere = resultObj["where"]?.ToString() ?? "";
            var groupBy = resultObj["groupBy"]?.ToString() ?? "";
            var orderBy = resultObj["orderBy"]?.ToString() ?? "";
            var having = resultObj["having"]?.ToString() ?? "";

            if (string.IsNullOrWhiteSpace(select))
                throw new OpenAiException("AI result missing SELECT", responseJson, userPrompt);

            if (string.IsNullOrWhiteSpace(from))
                throw new OpenAiException("AI result missing FROM", responseJson, userPrompt);

            // Parse scope
            ScopeDefinition? scope = null;
            // A scope given as JSON null is treated the same as an absent one.
            if (resultObj["scope"] != null && resultObj["scope"].Type != JTokenType.Null)
            {
                scope = resultObj["scope"].ToObject<ScopeDefinition>();
            }
      
            // The table name is taken from a statement built from the select and from clauses
            // only, ignoring where and grouping.
            var table = AiResultValidator.ExtractTableFromSql(
                       $"SELECT {select} FROM {from}");

            // Parse child queries
            var children = new List<AiChildQuery>();
            var childArray = resultObj["childQueries"] as JArray;

            if (childArray != null && childArray.Count > 0)
            {
                foreach (var c in childArray)
                {
                    try
                    {
                        // Defaults chain per entry: name falls back to table then Child, parentKey
                        // to CONTACTID, childKey to parentKey. An entry giving only parentKey
                        // COMPANYID gets name Child and childKey COMPANYID, and its SQL must then
                        // mention COMPANYID in any case.
                        var name = c["name"]?.ToString() ?? c["table"]?.ToString() ?? "Child";
                        var parentKey = c["parentKey"]?.ToString() ?? "CONTACTID";
                        var childKey = c["childKey"]?.ToString() ?? parentKey;

                        var childSql = c["sql"]?.ToString();

                        if (string.IsNullOrWhiteSpace(childSql))
                        {
                            var childSelect = c["select"]?.ToString();
                            var childFrom = c["from"]?.ToString();
                            var childWhere = c["where"]?.ToString();

                            // A where clause is appended only when both select and from exist; an
                            // entry with neither full sql nor both parts is skipped without error.
                            if (!string.IsNullOrWhiteSpace(childSelect) && !string.IsNullOrWhiteSpace(childFrom))
                            {
                                childSql = $"SELECT {childSelect} FROM {childFrom}";
                                if (!string.IsNullOrWhiteSpace(childWhere))
                                    childSql += $" WHERE {childWhere}";
                            }
                        }

                        if (string.IsNullOrWhiteSpace(childSql))
                            continue;

                        // EnforceSqlSafety runs on the assembled child SQL before the key-column
                        // check, so its failures are wrapped as childQueries failed.
                        AiResultValidator.EnforceSqlSafety(childSql);

                        if (!childSql.ToUpper().Contains(childKey.ToUpper()))
                            throw new OpenAiException(
                                $"AI error:\nChild query '{name}' must include column '{childKey}' for relation.",
                                responseJson, userPrompt);

                        children.Add(new AiChildQuery
                        {
                            Name = name,
                            Sql = childSql,
                            ParentKey = parentKey,
                            ChildKey = childKey
                        });

                    }
                    catch (OpenAiException)
                    {
                        // The OpenAiException from the key-column check passes through unchanged
                        // instead of being rewrapped by the general catch below.
                        throw;
                    }
                    catch (Exception exChild)
                    {
                        var childEx = new OpenAiException("childQueries failed.", responseJson, userPrompt);
                        childEx.DiagnosticDetails = exChild.ToString();
                        throw childEx;
                    }
                }
            }


            var fieldNames = new List<ReportField>();

            var fieldArray = resultObj["fields"] as JArray;

            // A missing or empty fields array is fatal, while entries without a name are skipped.
            if (fieldArray != null && fieldArray.Count > 0)
            {
                foreach (var f in fieldArray)
                {
                    var name = f["name"]?.ToString();
                    if (string.IsNullOrWhiteSpace(name)) continue;

                    // Each field is addressed by its bracketed name; a name containing DATE in any
                    // case, such as CreateDate, becomes a range field.
                    fieldNames.Add(new ReportField
                    {
                        Name = name,
                        SqlExpression = $"[{name}]",
                        DataType = AiResultValidator.InferTypeFromJson(f),
                        IsRange = name.ToUpper().Contains("DATE"),
                        IsFilterable = true
                    });
                }
            }
            else
            {
                throw new OpenAiException("AI must return a 'fields' array.", responseJson, userPrompt);
            }

            var description = resultObj["description"]?.ToString();
            var insight = resultObj["insight"]?.ToString();
            var trend = resultObj["trend"]?.ToString();

            var reportFileName = resultObj["reportFileName"]?.ToString() ?? "";

            reportFileName = AiResultValidator.NormalizeReportFileName(reportFileName);

            // Normalization can leave an empty name, which then falls back to Untitled.repx.
            if (string.IsNullOrWhiteSpace(reportFileName))
            {
                reportFileName = "Untitled.repx";
            }

            // Prompt and OriginalPrompt both hold the user's unmodified text, and TotalTokens is
            // the sum of the two counts, for example 1200 input and 300 output give 1500.
            var result = new AiReportResult
            {
                OriginalPrompt = userPrompt,
                Prompt = userPrompt,
                NormalizedPrompt = normalizedPrompt,
                FallbackPrompts = fallbackPrompts,
                IsPromptAmbiguous = isPromptAmbiguous,
                AmbiguityReason = ambiguityReason,
                SafeToAutoRetry = safeToAutoRetry,
                Select = select,
                From = from,
                BaseWhere = baseWhere,
                GroupBy = groupBy,
                Having = having,
                OrderBy = orderBy,
                Fields = fieldNames,
                Description = description,
                Insight = insight,
                Trend = trend,
                TableName = table,
                ReportFileName = reportFileName,
                Scope = scope,
                Children = children,
                InputTokens = inputTokens,
                OutputTokens = outputTokens,
                TotalTokens = inputTokens + outputTokens

            };

            return result;

        }

        /// <summary>
        /// Returns prompt text telling the model to use the given entity when the user names none
        /// and to let an explicit entity win; a null or blank entity yields empty text.
        /// </summary>
        private static string BuildDefaultEntityContext(string? defaultEntity)
        {
            if (string.IsNullOrWhiteSpace(defaultEntity))
                return "";

            return $@"
                        ============================================================
                        RUNTIME DEFAULT ENTITY CONTEXT
                        ============================================================

                        The current ACT UI default primary entity is {defaultEntity}.

                        If the user prompt does NOT explicitly specify a primary entity:
                        → Use {defaultEntity} as the primary entity.

                        If the user prompt DOES explicitly specify a different primary entity:
                        → The explicit user entity wins.

                        Do NOT mark the prompt ambiguous only because the entity was omitted.

                        Examples:

                        Current default primary entity: CONTACT
                        User prompt: Find duplicate using email
                        Interpret as: Find duplicate CONTACT records using email.

                        Current default primary entity: OPPORTUNITY
                        User prompt: Show open records
                        Interpret as: Show open OPPORTUNITY records.

                        Current default primary entity: CONTACT
                        User prompt: Show open opportunities
                        Interpret as: OPPORTUNITY because the user explicitly specified opportunities.
                        ";
        }
        /// <summary>
        /// Assembles clauses in SQL order, one per line, skipping blank optional ones; finalWhere
        /// is used instead of the result's own filter. Example: Select Name, From CONTACTS, a blank
        /// finalWhere and OrderBy Name give three lines: SELECT Name, FROM CONTACTS, ORDER BY Name.
        /// </summary>
        public static string BuildSqlFromResult(AiReportResult ai, string finalWhere)
        {
            var sb = new StringBuilder();

            sb.AppendLine($"SELECT {ai.Select}");
            sb.AppendLine($"FROM {ai.From}");

            if (!string.IsNullOrWhiteSpace(finalWhere))
                sb.AppendLine($"WHERE {finalWhere}");

            if (!string.IsNullOrWhiteSpace(ai.GroupBy))
                sb.AppendLine($"GROUP BY {ai.GroupBy}");

            if (!string.IsNullOrWhiteSpace(ai.Having))
                sb.AppendLine($"HAVING {ai.Having}");

            if (!string.IsNullOrWhiteSpace(ai.OrderBy))
                sb.AppendLine($"ORDER BY {ai.OrderBy}");

            return sb.ToString();
        }

        /// <summary>
        /// Returns a fixed No results found. summary without calling the service when the table is
        /// null or has no rows; otherwise makes a single request with no retry.
        /// </summary>
        public async Task<AiSummaryResult> GenerateSummaryAsync(
       string userPrompt,
       DataTable table,
       CancellationToken cancellationToken = default)
        {
            if (table == null || table.Rows.Count == 0)
            {
                return new AiSummaryResult
                {
                    Summary = "No results found.",
                    Insights = "",
                    RowCount = 0
                };
            }

            var preview = BuildResultPreview(table);

            var systemPrompt = @"
                                        You are a CRM data analyst.

                                        You will receive:
                                        1. The user question
                                        2. A dataset preview

                                        Your job:
                                        - Summarize the results clearly
                                        - Identify patterns, trends, or anomalies
                                        - Be concise and business-focused

                                        Do NOT explain SQL.
                                        Do NOT mention technical details.

                                        OUTPUT FORMAT:

                                        {
                                          ""summary"": ""Short explanation of results"",
                                          ""insights"": ""Key observations or trends""
                                        }
";

            // Temperature 0.3 allows some variation in wording, and the user prompt and the
            // preview travel as two separate input items in one user message.
            var requestBody = new
            {
                model = _model,
                temperature = 0.3,
                max_output_tokens = 1000,
                input = new[]
                {
                            new
                            {
                                role = "system",
                                content = new[]
                                {
                                    new { type = "input_text", text = systemPrompt }
                                }
                            },
                            new
                            {
                                role = "user",
                                content = new[]
                                {
                                    new { type = "input_text", text = userPrompt },
                                    new { type = "input_text", text = preview }
                                }
                            }
                        }
            };

            var content = new StringContent(
                JsonConvert.SerializeObject(requestBody),
                System.Text.Encoding.UTF8,
                "application/json");

            var response = await _httpClient.PostAsync("responses", content, cancellationToken);
            var json = await response.Content.ReadAsStringAsync();

            if (!response.IsSuccessStatusCode)
                throw new OpenAiException("OpenAI error:", json, userPrompt);

            var obj = JObject.Parse(json);

            var output = obj["output"]?
                            .SelectMany(o => o["content"] ?? new JArray())
                            .FirstOrDefault(c => c["type"]?.ToString() == "output_text")?["text"]?.ToString();

            if (string.IsNullOrWhiteSpace(output))
                throw new OpenAiException("OpenAI returned empty response", json, userPrompt);

            // Fences are removed first, so a reply wrapped in a json code block still parses as
            // JSON.
            output = StripCodeFences(output);

            // Parse JSON safely
            string summary = "";
            string insights = "";

            // When the text is still not JSON, the whole reply becomes the summary and insights
            // stay empty; parsed JSON without a key leaves that value null.
            try
            {
                var parsed = JObject.Parse(output);
                summary = parsed["summary"]?.ToString();
                insights = parsed["insights"]?.ToString();
            }
            catch
            {
                summary = output; // fallback
            }

            return new AiSummaryResult
            {
                Summary = summary,
                Insights = insights,
                RowCount = table.Rows.Count
            };
        }

        /// <summary>
        /// Removes a fence opener with an optional letters-only language tag at any line start and
        /// a fence at any line end, then trims; null or blank text is returned as given. Example: a
        /// json-tagged fence, then {"a":1}, then a closing fence becomes {"a":1}.
        /// </summary>
        public static string StripCodeFences(string text)
        {
            if (string.IsNullOrWhiteSpace(text)) return text;

            // Remove opening fence (with or without language)
            text = Regex.Replace(text, @"^```[a-zA-Z]*\s*", "", RegexOptions.Multiline);

            // Remove closing fence
            text = Regex.Replace(text, @"```$", "", RegexOptions.Multiline);

            return text.Trim();
        }


        /// <summary>
        /// Seeded with the built-in entities and shared by all instances; the case-insensitive
        /// comparer makes Contact and CONTACT one entry.
        /// </summary>
        public readonly static HashSet<string> _primaryEntities = new(StringComparer.OrdinalIgnoreCase)
        {
            "CONTACT",
            "COMPANY",
            "OPPORTUNITY",
            "ACTIVITY",
            "NOTE",
            "HISTORY",
            "GROUP",
        };

        /// <summary>
        /// Read-only view over the same live set, so entities registered later show through it.
        /// </summary>
        public static IReadOnlyCollection<string> PrimaryEntities => _primaryEntities;

        /// <summary>
        /// Ignores null or blank names; otherwise stores the trimmed, upper-cased name, so a repeat
        /// in any case leaves the set unchanged.
        /// </summary>
        public static void RegisterPrimaryEntity(string entityName)
        {
            if (string.IsNullOrWhiteSpace(entityName))
                return;

            _primaryEntities.Add(entityName.Trim().ToUpper());
       }

        /// <summary>
        /// Writes a line of comma-separated column names, up to maxRows rows of values each
        /// followed by a pipe, and the true row count. Example: 25 rows with the default 10 prints
        /// 10 rows, then TOTAL ROWS: 25.
        /// </summary>
        public string BuildResultPreview(DataTable table, int maxRows = 10)
        {
            var sb = new StringBuilder();

            // Columns
            sb.AppendLine("COLUMNS:");
            foreach (DataColumn col in table.Columns)
                sb.Append($"{col.ColumnName}, ");
            sb.AppendLine();
            sb.AppendLine();

            // Rows
            sb.AppendLine("ROWS:");

            int rows = Math.Min(maxRows, table.Rows.Count);

            for (int i = 0; i < rows; i++)
            {
                var row = table.Rows[i];

                foreach (DataColumn col in table.Columns)
                {
                    sb.Append($"{row[col]} | ");
                }

                sb.AppendLine();
            }

            sb.AppendLine();
            sb.AppendLine($"TOTAL ROWS: {table.Rows.Count}");

            return sb.ToString();
        }
    }
}
