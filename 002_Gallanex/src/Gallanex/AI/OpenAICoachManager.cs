/*
 * Turns a rough Impact AI Studio request into a refined prompt by calling the OpenAI Responses
 * endpoint under a fixed system rule text. GenerateCoachPromptAsync builds a system-plus-user
 * request and hands the serialized JSON to SendResponsesRequestAsync, which retries transient
 * failures with doubling waits. ExtractResponseOutputText then pulls out the reply text, and
 * StripCodeFences removes Markdown fences from it. Token usage is read into an AiCoachResult. The
 * model name, HttpClient and Bearer header are fixed once per instance at construction.
 */
using Gallanex.AI.Managers;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Threading.Tasks;

namespace Gallanex.AI
{
    public class OpenAICoachManager
    {
        /// <summary>
        /// The base address ends in a slash, so the relative path "responses" resolves to
        /// .../v1/responses. When the 120-second timeout expires, it surfaces as a
        /// TaskCanceledException, which the retry loop handles apart from caller cancellation.
        /// </summary>
        private readonly HttpClient _httpClient;
        private readonly string _model;
        /// <summary>
        /// Caps the reply length. A reply cut off at this cap comes back with a status other than
        /// completed, and ExtractResponseOutputText turns that into an exception.
        /// </summary>
        private const int COACH_MAX_OUTPUT_TOKENS = 8000;

        /// <summary>
        /// Reads the model name and key from API once. A value API returns later does not reach an
        /// instance that already exists.
        /// </summary>
        public OpenAICoachManager()
        {
            _model = API.GetModelScript();

            _httpClient = new HttpClient
            {
                BaseAddress = new Uri("https://api.openai.com/v1/"),
                Timeout = TimeSpan.FromSeconds(120)
            };
            _httpClient.DefaultRequestHeaders.Authorization =
                new AuthenticationHeaderValue("Bearer", API.GetOpenAiApiKey());
        }

        public async Task<AiCoachResult> GenerateCoachPromptAsync(
            string userPrompt,
            CancellationToken cancellationToken = default)
        {
            // Whitespace-only or null input is rejected before any network call is made.
            if (string.IsNullOrWhiteSpace(userPrompt))
                throw new ArgumentException("Prompt cannot be empty.", nameof(userPrompt));

            string systemPrompt = StrictCoachRules;

            // The user text is wrapped in a fixed instruction. The leading spaces before "Rough
            // request:" and before the prompt are sent as part of the text.
            string coachUserPrompt =
                "Rewrite this rough Impact AI Studio request into a better prompt.\r\n\r\n" +
                "            Rough request:\r\n" +
                "            " + userPrompt;

            // Newtonsoft writes anonymous property names as JSON keys exactly as spelled, so
            // model, temperature, max_output_tokens and input must keep these names. Temperature 0
            // keeps rewrites as repeatable as the service allows. The system message comes first,
            // then the user message, and each message holds a list of input_text parts.
            var requestBody = new
            {
                model = _model,
                temperature = 0,
                max_output_tokens = COACH_MAX_OUTPUT_TOKENS,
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
                                text = coachUserPrompt
                            }
                        }
                    }
                }
            };

            // The final 3 is the total number of attempts, not retries after the first. That means
            // at most three POSTs, with waits of 1000 ms and 2000 ms between them. Passing
            // userPrompt lets every OpenAiException carry the original request.
            string responseJson = await SendResponsesRequestAsync(
                JsonConvert.SerializeObject(requestBody),
                "OpenAI Prompt Coach request failed.",
                                userPrompt,
                                cancellationToken,
                                3
                                ).ConfigureAwait(false);

            // A body that is not valid JSON makes Parse throw here, before any text extraction.
            var obj = JObject.Parse(responseJson);

            string improvedPrompt = ExtractResponseOutputText(obj);

            // An empty extraction becomes an OpenAiException that carries the raw JSON for
            // diagnosis.
            if (string.IsNullOrWhiteSpace(improvedPrompt))
            {
                throw new OpenAiException(
                    "OpenAI returned an empty Prompt Coach response.",
                    responseJson,
                    userPrompt);
            }

            improvedPrompt = StripCodeFences(improvedPrompt);

            // If usage or either of its fields is absent, the count stays 0 instead of failing the
            // call.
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

            // TotalTokens is summed locally rather than read from the response. For example, 1200
            // input and 300 output give 1500.
            return new AiCoachResult
            {
                Prompt = improvedPrompt.Trim(),
                InputTokens = inputTokens,
                OutputTokens = outputTokens,
                TotalTokens = inputTokens + outputTokens
            };
        }

        /// <summary>
        /// Posts the same body up to maxRetries times. Success returns the body at once. Any 5xx
        /// status or 429 waits and retries, while every other failing status throws OpenAiException
        /// immediately. The wait starts at 1000 ms and doubles after each use. A client timeout is
        /// retried and ends as TimeoutException, and an HttpRequestException is retried and then
        /// rethrown. Caller cancellation fails the exception filter and propagates unchanged,
        /// including when it fires during a Task.Delay.
        /// </summary>
        private async Task<string> SendResponsesRequestAsync(string serializedRequestBody, string errorMessage, string userPrompt, CancellationToken cancellationToken, int maxRetries)
                                {
                                        // Declared outside the loop so the closing throw can
                                        // include the last body received.
                                        string responseJson = null;
                                        int delayMs = 1000;


                                        for (int attempt = 1; attempt <= maxRetries; attempt++)
                                        {
                                                try
                                                {
                                                        // Each attempt builds its own StringContent and
                                                        // disposes it afterwards, so a retry never resends
                                                        // content that was already used.
                                                        using (var content = new StringContent(serializedRequestBody, Encoding.UTF8, "application/json"))
                                                        {
                                                                HttpResponseMessage response = await _httpClient.PostAsync("responses", content, cancellationToken).ConfigureAwait(false);
                                                                // The body is read before the status check so that
                                                                // error responses also reach the exception text.
                                                                responseJson = await response.Content.ReadAsStringAsync().ConfigureAwait(false);

                                                                if (response.IsSuccessStatusCode)
                                                                {
                                                                        return responseJson;
                                                                }
                                                                else if ((int)response.StatusCode >= 500 || response.StatusCode == (System.Net.HttpStatusCode)429)
                                                                {
                                                                        // On the last attempt there is nothing left to wait
                                                                        // for, so the transient error is reported as it
                                                                        // stands.
                                                                        if (attempt == maxRetries)
                                                                           throw new OpenAiException(errorMessage, responseJson, userPrompt);

                                                                        await Task.Delay(delayMs, cancellationToken).ConfigureAwait(false);
                                                                        delayMs *= 2;
                                                                }
                                                                else
                                                                {
                                                                        throw new OpenAiException(errorMessage, responseJson, userPrompt);
                                                                }
                                                        }
                                                }
                                                catch (TaskCanceledException) when (!cancellationToken.IsCancellationRequested)
                                                {
                                                        // The filter reaches this branch only when the
                                                        // caller's token is not cancelled, which means
                                                        // HttpClient's own timeout fired.
                                                        if (attempt == maxRetries)
                                                                throw new TimeoutException(errorMessage + " The request timed out.");

                                                        await Task.Delay(delayMs, cancellationToken).ConfigureAwait(false);
                                                        delayMs *= 2;
                                                }
                                                catch (HttpRequestException)
                                                {
                                                        // A bare throw keeps the original exception and its
                                                        // stack.
                                                        if (attempt == maxRetries)
                                                                throw;

                                                        await Task.Delay(delayMs, cancellationToken).ConfigureAwait(false);
                                                        delayMs *= 2;
                                                }
                                        }

                                        // Each final attempt either returns or throws inside the
                                        // loop, so this line runs only when maxRetries is below 1.
                                        // In that case responseJson is still null.
                                        throw new OpenAiException(errorMessage, responseJson, userPrompt);
                                }

        /// <summary>
        /// Checks run in order. A non-null "error" throws, then a status other than "completed"
        /// throws along with incomplete_details. A top-level string output_text is preferred when
        /// present. Otherwise the text of every "output_text" or "text" part in every output item
        /// is concatenated. These errors are plain Exception, not OpenAiException. A response
        /// without an output array yields an empty string, which the caller reports as an empty
        /// response.
        /// </summary>
        private static string ExtractResponseOutputText(JObject obj)
        {
            if (obj == null)
                return string.Empty;

            var error = obj["error"];

            // A successful response can hold "error": null. That parses to a JToken of type Null
            // rather than a C# null, hence the type check.
            if (error != null && error.Type != JTokenType.Null)
                throw new Exception("OpenAI error: " + error.ToString());

            // A missing status counts as acceptable and does not throw.
            string status = obj["status"] == null ? string.Empty : obj["status"].ToString();

            if (!string.IsNullOrWhiteSpace(status)
                && !status.Equals("completed", StringComparison.OrdinalIgnoreCase))
            {
                string incompleteDetails = obj["incomplete_details"] == null
                    ? string.Empty
                    : obj["incomplete_details"].ToString();

                throw new Exception(
                    "OpenAI response was not completed. Status: " + status + Environment.NewLine +
                    incompleteDetails);
            }

            var outputText = obj["output_text"];

            // An output_text that is not a string, such as JSON null, falls through to scanning
            // the output items.
            if (outputText != null && outputText.Type == JTokenType.String)
            {
                return outputText.ToString();
            }

            StringBuilder sb = new StringBuilder();

            var output = obj["output"] as JArray;

            if (output == null)
                return string.Empty;

            foreach (JToken outputItem in output)
            {
                // Output items without a content array are skipped instead of failing.
                JArray contentArray = outputItem["content"] as JArray;

                if (contentArray == null)
                    continue;

                foreach (JToken contentItem in contentArray)
                {
                    string contentType = contentItem["type"] == null
                        ? string.Empty
                        : contentItem["type"].ToString();

                    if (contentType.Equals("output_text", StringComparison.OrdinalIgnoreCase)
                        || contentType.Equals("text", StringComparison.OrdinalIgnoreCase))
                    {
                        string text = contentItem["text"] == null
                            ? string.Empty
                            : contentItem["text"].ToString();

                        // Parts are joined with no separator. For example, "Hello" and " world"
                        // give "Hello world".
                        sb.Append(text);
                    }
                }
            }

            return sb.ToString();
        }

        /// <summary>
        /// Multiline makes ^ and $ match at every line. For example, "```json\n{}\n```" loses its
        /// opening fence and the whitespace after it, giving "{}\n```". The second pattern then
        /// removes the closing fence at the end of the line, and Trim leaves "{}". The second
        /// pattern also removes any ``` that ends a line inside the body.
        /// </summary>
        private static string StripCodeFences(string text)
        {
            if (string.IsNullOrWhiteSpace(text))
                return text;

            text = Regex.Replace(text, @"^```[a-zA-Z]*\s*", "", RegexOptions.Multiline);
            text = Regex.Replace(text, @"```$", "", RegexOptions.Multiline);

            return text.Trim();
        }
        
								/// <summary>
								/// Static, so the rule text is loaded once when the type is first
								/// used. If the load throws, the type cannot be initialized.
								/// </summary>
								private static readonly string StrictCoachRules =
										Gallanex.AI.configs.Rules.GetFile("Gallanex.AI.rules.StrictCoachRules.txt");
    }
}
