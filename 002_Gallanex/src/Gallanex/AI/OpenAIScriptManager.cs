/*
 * Sends natural-language requests to the OpenAI Responses endpoint and turns the replies into
 * runnable scripts for the host framework, either by writing a new script with a button label or
 * by repairing a failing one. Both public entry points build the same system prompt from fixed
 * rule text plus field metadata read from the host framework, differing only in the closing mode
 * contract. They share one HttpClient and one retry loop, then pull the model's text out of the
 * response JSON and remove any markdown fences. Generation expects a JSON object holding the
 * script and its label, while repair expects the bare script body, and the two contracts in the
 * prompt ask for those shapes.
 */
using System;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Act.Framework;
using Gallanex.AI.configs;
using Gallanex.AI.Managers;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Gallanex.AI
{
    public class OpenAIScriptManager
    {
        /// <summary>
        /// One client per manager instance, with its base address, timeout and bearer header set
        /// once in the constructor; every request posts a relative path against that base.
        /// </summary>
        private readonly HttpClient _httpClient;
        private readonly string _model;
        /// <summary>
        /// Static, so the rule text is loaded once for the type and reused by every prompt this
        /// class builds, in both modes.
        /// </summary>
        private static readonly string StrictActionRules =
            Rules.GetFile("Gallanex.AI.rules.StrictActionRules.txt");

        // Generate Script
        private const int SCRIPT_GENERATION_MAX_OUTPUT_TOKENS = 16000;

        /// <summary>
        /// Repair gets a larger output cap than generation (24000 against 16000 tokens), since the
        /// model returns a complete corrected script body.
        /// </summary>
        private const int SCRIPT_REPAIR_MAX_OUTPUT_TOKENS = 24000;

        public OpenAIScriptManager()
        {
            _model = API.GetModelScript();

            // The 120 second timeout applies to each attempt separately; when it expires the call
            // surfaces as a TaskCanceledException, which the retry loop treats as a timeout rather
            // than a user cancellation.
            _httpClient = new HttpClient
            {
                BaseAddress = new Uri("https://api.openai.com/v1/"),
                Timeout = TimeSpan.FromSeconds(120)
            };

            _httpClient.DefaultRequestHeaders.Authorization =
                new AuthenticationHeaderValue("Bearer", API.GetOpenAiApiKey());
        }

        /// <summary>
        /// Asks the model for a corrected script using the repair-mode prompt and returns the
        /// fence-stripped text as is, with no JSON unwrapping, because the repair contract asks for
        /// the script body only.
        /// </summary>
        public async Task<string> RepairScriptAsync(ActFramework hostFramework, string repairPrompt, CancellationToken cancellationToken = default)
        {
            if (hostFramework == null)
                throw new ArgumentNullException(nameof(hostFramework));

            if (string.IsNullOrWhiteSpace(repairPrompt))
                throw new ArgumentException("Repair prompt is missing.", nameof(repairPrompt));

            // Passing true swaps the closing contract for the repair rules, which request minimal
            // edits and plain code output.
            var systemPrompt = BuildActionSystemPrompt(hostFramework, true);

            var requestBody = new
            {
                model = _model,
                store = false,
                max_output_tokens = SCRIPT_REPAIR_MAX_OUTPUT_TOKENS,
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
                            new { type = "input_text", text = repairPrompt }
                        }
                    }
                }
            };

            var serializedRequestBody = JsonConvert.SerializeObject(requestBody);

            // maxRetries 1 means a single attempt: a 429, 5xx, timeout or network failure is
            // raised at once with no backoff delay.
            var responseJson = await SendResponsesRequestAsync(
                serializedRequestBody,
                "OpenAI script repair request failed.",
                repairPrompt,
                cancellationToken,
                maxRetries: 1).ConfigureAwait(false);

            // A success body that is not a JSON object makes this parse throw, and that exception
            // reaches the caller unchanged.
            var obj = JObject.Parse(responseJson);

            var fixedScript = ExtractResponseOutputText(obj);

            fixedScript = StripCodeFences(fixedScript);

            // The emptiness check runs after fence stripping, so a reply made only of fences and
            // whitespace is also rejected here.
            if (string.IsNullOrWhiteSpace(fixedScript))
            {
                throw new OpenAiException(
                    "OpenAI returned an empty script repair response.",
                    responseJson,
                    repairPrompt);
            }

            return fixedScript;
        }

        /// <summary>
        /// Generates a new script from the user's request and returns it with a button label and
        /// the token counts reported by the service.
        /// </summary>
        public async Task<AiScriptResult> GenerateScriptAsync(ActFramework hostFramework, string userPrompt, CancellationToken cancellationToken = default)
        {
            if (hostFramework == null)
                throw new ArgumentNullException(nameof(hostFramework));

            if (string.IsNullOrWhiteSpace(userPrompt))
                throw new ArgumentException("Prompt cannot be empty.", nameof(userPrompt));



            var systemPrompt = BuildActionSystemPrompt(hostFramework);



            var requestBody = new
            {
                model = _model,
                store = false,
                max_output_tokens = SCRIPT_GENERATION_MAX_OUTPUT_TOKENS,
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
                            new { type = "input_text", text = userPrompt }
                        }
                    }
                }
            };

            var serializedRequestBody = JsonConvert.SerializeObject(requestBody);

            // Up to three attempts for transient failures, with waits of 1000 and then 2000 ms
            // between them.
            var responseJson = await SendResponsesRequestAsync(
                serializedRequestBody,
                "OpenAI error.",
                userPrompt,
                cancellationToken,
                maxRetries: 3).ConfigureAwait(false);



            var obj = JObject.Parse(responseJson);

            var output = ExtractResponseOutputText(obj);

            if (string.IsNullOrWhiteSpace(output))
                throw new OpenAiException("OpenAI returned empty response.", responseJson, userPrompt);

            output = StripCodeFences(output);

            // These defaults stand if the JSON reply omits the fields: a missing "script" leaves
            // an empty script without raising, and a missing or blank "buttonText" keeps "Run
            // Script".
            string script = string.Empty;
            string buttonText = "Run Script";

            try
            {
                // Throws when the text is not a JSON object (plain code, or a JSON array), which
                // sends control to the fallback below.
                JObject parsed = JObject.Parse(output);

                script = parsed["script"] == null
                    ? string.Empty
                    : parsed["script"].ToString();

                buttonText = parsed["buttonText"] == null
                    ? "Run Script"
                    : parsed["buttonText"].ToString();

                if (string.IsNullOrWhiteSpace(buttonText))
                    buttonText = "Run Script";
            }
            catch
            {
                // fallback if AI returns plain script
                script = output.Trim();
                // With no label from the model, one is derived from the user's own prompt, capped
                // at 36 characters instead of the default 18.
                buttonText = ToFriendlyButtonText(userPrompt, 36);
            }

            // Counts stay at zero when the response has no usage block or lacks either field, so
            // TotalTokens can still be computed.
            int inputTokens = 0;
            int outputTokens = 0;

            if (obj["usage"] != null)
            {
                var inputToken = obj["usage"]["input_tokens"];
                var outputToken = obj["usage"]["output_tokens"];

                if (inputToken != null)
                    inputTokens = inputToken.Value<int>();

                if (outputToken != null)
                    outputTokens = outputToken.Value<int>();
            }

            return new AiScriptResult
            {
                Script = script,
                ButtonText = buttonText,
                InputTokens = inputTokens,
                OutputTokens = outputTokens,
                TotalTokens = inputTokens + outputTokens
            };


        }

        /// <summary>
        /// Posts the body to "responses" and returns the response text on a 2xx status. A 429 or
        /// any 5xx status, a timeout or an HttpRequestException is retried with exponential backoff
        /// until maxRetries attempts are used. Any other failing status, such as 400 or 401, is not
        /// treated as transient and raises OpenAiException with the response body.
        /// </summary>
        private async Task<string> SendResponsesRequestAsync(
            string serializedRequestBody,
            string errorMessage,
            string userPromptOrRepairPrompt,
            CancellationToken cancellationToken,
            int maxRetries)
        {
            string responseJson = null;
            // Doubles after each failed attempt: with maxRetries 3 the waits are 1000 ms and 2000
            // ms, and the third failure throws instead of waiting.
            int delayMs = 1000;

            for (int attempt = 1; attempt <= maxRetries; attempt++)
            {
                try
                {
                    // A fresh StringContent is built for each attempt and disposed when that
                    // attempt ends, so a retry never resends a disposed body.
                    using (var content = new StringContent(
                        serializedRequestBody,
                        Encoding.UTF8,
                        "application/json"))
                    {
                        var response = await _httpClient
                            .PostAsync("responses", content, cancellationToken)
                            .ConfigureAwait(false);

                        // The body is read before the status is checked, so error responses carry
                        // the service's error JSON into OpenAiException.
                        responseJson = await response.Content
                            .ReadAsStringAsync()
                            .ConfigureAwait(false);

                        if (response.IsSuccessStatusCode)
                            return responseJson;

                        if ((int)response.StatusCode == 429 || (int)response.StatusCode >= 500)
                        {
                            if (attempt == maxRetries)
                            {
                                throw new OpenAiException(
                                    errorMessage,
                                    responseJson,
                                    userPromptOrRepairPrompt);
                            }

                            // The delay honours the caller's token, so cancelling during the wait
                            // ends the whole call with a cancellation exception instead of another
                            // attempt.
                            await Task.Delay(delayMs, cancellationToken).ConfigureAwait(false);
                            delayMs *= 2;
                            continue;
                        }

                        throw new OpenAiException(
                            errorMessage,
                            responseJson,
                            userPromptOrRepairPrompt);
                    }
                }
                catch (TaskCanceledException) when (!cancellationToken.IsCancellationRequested)
                {
                    if (attempt == maxRetries)
                        throw new TimeoutException(errorMessage + " The request timed out.");

                    await Task.Delay(delayMs, cancellationToken).ConfigureAwait(false);
                    delayMs *= 2;
                }
                catch (HttpRequestException)
                {
                    if (attempt == maxRetries)
                    {
                        // Rethrowing keeps the original network exception and its stack on the
                        // final attempt.
                        throw;
                    }

                    await Task.Delay(delayMs, cancellationToken).ConfigureAwait(false);
                    delayMs *= 2;
                }
            }

            // Reached only when maxRetries is below 1 so the loop never runs; responseJson is then
            // still null.
            throw new OpenAiException(
                errorMessage,
                responseJson,
                userPromptOrRepairPrompt);
        }

        /// <summary>
        /// Builds the system prompt: the static strict rules first, then canonical method examples
        /// and the field definitions for five entity types, then the contract for the chosen mode.
        /// A new metadata provider is created and warmed on every call, so the schema text follows
        /// the host framework passed in.
        /// </summary>
        private string BuildActionSystemPrompt(ActFramework hostFramework, bool repairMode = false)
        {
            if (hostFramework == null)
                throw new ArgumentNullException(nameof(hostFramework));

            var metadataProvider = new ImpactMetadataProvider(hostFramework);
            // Warm is called before any of the Build methods below read from the provider.
            metadataProvider.Warm();

            var canonicalExamples =
                metadataProvider.BuildCanonicalMethodsRulesFromScriptType();
            // The entity names passed here choose which field-definition sections appear; the
            // prompt template places Group before Opportunity, regardless of the order in which
            // these are built.
            var strictContactRules =
                metadataProvider.BuildStrictExecutionRules("Contact");

            var strictCompanyRules =
                metadataProvider.BuildStrictExecutionRules("Company");

            var strictOpportunityRules =
                metadataProvider.BuildStrictExecutionRules("Opportunity");

            var strictGroupRules =
                metadataProvider.BuildStrictExecutionRules("Group");

            var strictActivityRules =
                metadataProvider.BuildStrictExecutionRules("Activity");

            string modeInstructions;

            if (repairMode)
            {
                // Repair contract: plain code with no JSON wrapper, matching how RepairScriptAsync
                // uses the reply text directly.
                modeInstructions =
@"
============================================================
SCRIPT REPAIR CONTRACT
============================================================

You are repairing an existing Impact Script Engine DSL script.

The following constraints are absolute:

1. Output must contain executable C# statements only.
2. Output must comply with STRICT EXECUTION RULES.
3. Each statement must appear on its own line.
4. SetValue operations must never be concatenated.
5. Only fields defined in the schema may be used.
6. Only entities defined in the schema may be used.
7. The code must compile under C# 5 using CodeDOM.
8. The output will be injected directly into the EvaluateIt method.
9. The output must not contain explanations, comments, or markdown.
10. Do not create a namespace, class, using statement, or Main method.
11. Do not invent helper methods.
12. Preserve the user's original intent.
13. Fix only what is necessary.
14. If rules cannot be satisfied, emit the deterministic MessageBox fallback.
15. Make the smallest possible change needed to fix the error.
16. Do not rewrite unrelated parts of the script.
17. Do not expand the script unless required to fix the failure.
18. Prefer correcting invalid field names, invalid entity access, invalid indexes, null checks, missing guards, or unsupported API calls.
19. Return quickly with the corrected script body only.

OUTPUT MUST START IMMEDIATELY WITH CODE.

Return ONLY the corrected C# script body.";
            }
            else
            {
                // Generation contract: asks for a JSON object with "buttonText" and "script", the
                // two keys GenerateScriptAsync reads back.
                modeInstructions =
@"
============================================================
SCRIPT GENERATION CONTRACT
============================================================

You are generating code for the Impact Script Engine DSL.

The following constraints are absolute:

1. Output must contain executable C# statements only.
2. Output must comply with STRICT EXECUTION RULES.
3. Each statement must appear on its own line.
4. SetValue operations must never be concatenated.
5. Only fields defined in the schema may be used.
6. Only entities defined in the schema may be used.
7. The code must compile under C# 5 using CodeDOM.
8. The output will be injected directly into the EvaluateIt method.
9. The output must not contain explanations, comments, or markdown.
10. If rules cannot be satisfied, emit the deterministic MessageBox fallback.

OUTPUT MUST START IMMEDIATELY WITH CODE.

============================================================
OUTPUT FORMAT
============================================================

Return JSON ONLY in this format:

{
  ""buttonText"": ""Short action label (3-4 words max)"",
  ""script"": ""The ACT script""
}

Rules:
- buttonText must be short and action oriented
- Examples:
  ""Open Website""
  ""Create Call""
  ""Update Contact""
  ""Find Address""
  ""Show Revenue""";
            }

            // Verbatim interpolated string, so the line breaks and separator lines become part of
            // the prompt exactly as laid out here.
            var systemPrompt =
                $@"
{StrictActionRules}

============================================================
CRM DATA SCHEMA DEFINITIONS
============================================================

------------------------------------------------------------
SCRIPT CANONICAL EXAMPLES
------------------------------------------------------------
{canonicalExamples}

------------------------------------------------------------
CONTACT FIELD DEFINITIONS
------------------------------------------------------------
{strictContactRules}

------------------------------------------------------------
COMPANY FIELD DEFINITIONS
------------------------------------------------------------
{strictCompanyRules}

------------------------------------------------------------
GROUP FIELD DEFINITIONS
------------------------------------------------------------
{strictGroupRules}

------------------------------------------------------------
OPPORTUNITY FIELD DEFINITIONS
------------------------------------------------------------
{strictOpportunityRules}

------------------------------------------------------------
ACTIVITY FIELD DEFINITIONS
------------------------------------------------------------
{strictActivityRules}

{modeInstructions}
";

            return systemPrompt;
        }

        /// <summary>
        /// Returns the model's text from a parsed Responses body, raising if the body carries an
        /// error or a status other than completed.
        /// </summary>
        private static string ExtractResponseOutputText(JObject obj)
        {
            if (obj == null)
                return string.Empty;

            var error = obj["error"];
            // An "error" key holding JSON null counts as no error; any other value raises with the
            // error JSON in the message.
            if (error != null && error.Type != JTokenType.Null)
                throw new Exception("OpenAI error: " + error.ToString());

            var status = obj["status"] == null ? string.Empty : obj["status"].ToString();

            // A missing or blank status is accepted; only a present status other than "completed"
            // (case-insensitive) is raised, with the incomplete_details JSON added to the message.
            if (!string.IsNullOrWhiteSpace(status) &&
                !status.Equals("completed", StringComparison.OrdinalIgnoreCase))
            {
                var incompleteDetails = obj["incomplete_details"] == null
                    ? string.Empty
                    : obj["incomplete_details"].ToString();

                throw new Exception(
                    "OpenAI response was not completed. Status: " + status +
                    Environment.NewLine +
                    incompleteDetails);
            }

            // A top-level string "output_text" is used directly and takes precedence over walking
            // the output array.
            var outputText = obj["output_text"];
            if (outputText != null && outputText.Type == JTokenType.String)
            {
                return outputText.ToString();
            }

            var sb = new StringBuilder();

            var outputArray = obj["output"] as JArray;
            if (outputArray == null)
                return string.Empty;

            // Joins text from every output item's content array in order, with no separator; items
            // without a content array are skipped. Example: two content parts "abc" and "def"
            // yield "abcdef".
            foreach (var outputItem in outputArray)
            {
                var contentArray = outputItem["content"] as JArray;
                if (contentArray == null)
                    continue;

                foreach (var contentItem in contentArray)
                {
                    var type = contentItem["type"] == null
                        ? string.Empty
                        : contentItem["type"].ToString();

                    // Both "output_text" and "text" part types are accepted, compared
                    // case-insensitively; parts of any other type are ignored.
                    if (type.Equals("output_text", StringComparison.OrdinalIgnoreCase) ||
                        type.Equals("text", StringComparison.OrdinalIgnoreCase))
                    {
                        var text = contentItem["text"] == null
                            ? string.Empty
                            : contentItem["text"].ToString();

                        sb.Append(text);
                    }
                }
            }

            return sb.ToString();
        }

        /// <summary>
        /// Removes markdown code fences and trims. Blank or null input is returned unchanged, so
        /// null stays null.
        /// </summary>
        private static string StripCodeFences(string text)
        {
            if (string.IsNullOrWhiteSpace(text))
                return text;

            // Multiline mode applies this to every line start: an opening fence, its language tag
            // and the whitespace after it, including the newline, are removed. Example:
            // "```json\n{...}\n```" becomes "{...}" after both passes and the trim.
            text = System.Text.RegularExpressions.Regex.Replace(
                text,
                @"^```[a-zA-Z]*\s*",
                "",
                System.Text.RegularExpressions.RegexOptions.Multiline);

            // Removes a closing fence at the end of any line, since $ in Multiline mode matches
            // before each newline.
            text = System.Text.RegularExpressions.Regex.Replace(
                text,
                @"```$",
                "",
                System.Text.RegularExpressions.RegexOptions.Multiline);

            return text.Trim();
        }
        /// <summary>
        /// Turns a free-form request into a short "Show ..." label by removing filler phrases,
        /// collapsing spaces and truncating. Blank input returns an empty string.
        /// </summary>
        public static string ToFriendlyButtonText(string input, int maxLength = 18)
        {
            if (string.IsNullOrWhiteSpace(input))
                return string.Empty;

            string text = input.Trim();

            // Longer phrases come before the single words so that, for example, "get the value of"
            // is removed whole before "the" alone could break it apart.
            string[] removePhrases =
            {
        "get the value of",
        "get the values of",
        "display the value of",
        "display the values of",
        "show the value of",
        "show the values of",
        "in the current",
        "record",
        "field",
        "fields",
        "the",
        "all",
        "current"
    };

            // Each phrase is matched whole-word and case-insensitively. Example: "Get the value of
            // the phone field in the current record" loses "get the value of", "in the current",
            // "record", "field" and "the", leaving "phone", which becomes "Show phone".
            foreach (var phrase in removePhrases)
            {
                text = System.Text.RegularExpressions.Regex.Replace(
                    text,
                    @"\b" + System.Text.RegularExpressions.Regex.Escape(phrase) + @"\b",
                    "",
                    System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            }

            text = System.Text.RegularExpressions.Regex.Replace(
                text,
                @"\s+",
                " ")
                .Trim();

            // The prefix is skipped when the text already starts with "Show" in any letter case.
            if (!text.StartsWith("Show", StringComparison.OrdinalIgnoreCase))
                text = "Show " + text;

            // Cutting at maxLength can split a word; the Trim drops a trailing space left by the
            // cut.
            if (text.Length > maxLength)
                text = text.Substring(0, maxLength).Trim();

            return text;
        }
    }
}
