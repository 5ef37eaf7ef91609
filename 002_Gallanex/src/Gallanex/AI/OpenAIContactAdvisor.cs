/*
 * Sends a user question plus optional contact CSV datasets to the OpenAI Responses endpoint under
 * sales rules built from two rule texts. It returns the reply text with token counts.
 * AnalyzeContactAsync does all the work inline. It fills the system text, adds each non-blank
 * dataset as its own input part, and retries transient failures with doubling waits. It then reads
 * the first content part of the first output item.
 */
using Gallanex.AI.Managers;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Threading;
using System.Threading.Tasks;

namespace Gallanex.AI {
    public class OpenAIContactAdvisor {
        private readonly HttpClient _httpClient;
        private readonly string _model;

        public OpenAIContactAdvisor() {
            _model = API.GetModelAdvisor();
            _httpClient = new HttpClient {
                BaseAddress = new Uri("https://api.openai.com/v1/"),
                Timeout = TimeSpan.FromSeconds(120)
            };
            _httpClient.DefaultRequestHeaders.Authorization =
                new AuthenticationHeaderValue("Bearer", API.GetOpenAiApiKey());
        }



        private static readonly string SystemRules =
            Gallanex.AI.configs.Rules.GetFile("Gallanex.AI.rules.Sales_system_rules.txt");

        private static readonly string UserRules =
            Gallanex.AI.configs.Rules.GetFile("Gallanex.AI.rules.Sales_user_rules.txt");

        /// <summary>
        /// This instance initializer can use SystemRules and UserRules because static fields are
        /// set before any instance is built. Each rule text is followed by a newline.
        /// </summary>
        private string StrictExecutionRules =
            SystemRules + Environment.NewLine +
            UserRules + Environment.NewLine;


        public async Task<AiAdvisorResult> AnalyzeContactAsync(string userPrompt, IEnumerable<string> csvDatasets, CancellationToken cancellationToken = default) {
            if (string.IsNullOrWhiteSpace(userPrompt))
                throw new ArgumentException("Prompt cannot be empty.");

            var userContent = new List<object> {
                new { type="input_text", text=userPrompt }
            };

            // Every occurrence of the marker in the rule text is replaced with the user prompt, so
            // the prompt appears in the system message as well as the user message. Without the
            // marker, the rules are sent unchanged.
            string cRespnseStructure = StrictExecutionRules.Replace("//#RESPONSESTRUCTUREHERE", userPrompt);

            if (csvDatasets != null)
            {
                // Counts only datasets that are actually sent. For example, ["a", "", "b"] yields
                // "Contact Dataset 1" and "Contact Dataset 2" with no gap.
                int index = 1;

                foreach (var csv in csvDatasets)
                {
                    if (string.IsNullOrWhiteSpace(csv))
                        continue;

                    string safeCsv = csv;

                    // The cap counts characters, not bytes. A 250,000-character CSV sends its
                    // first 200,000 characters plus the truncation note.
                    if (safeCsv.Length > 200_000)
                        safeCsv = safeCsv.Substring(0, 200_000) + "\n\n[DATA TRUNCATED DUE TO SIZE]";

                    userContent.Add(new
                    {
                        type = "input_text",
                        text = "Contact Dataset " + index + ":\n\n" + safeCsv
                    });

                    index++;
                }
            }

            // A List<object> lets the system and user messages carry content of different shapes.
            // The system message holds one fixed part, while the user message holds the prompt
            // followed by the datasets.
            var requestBody = new {
                model = _model,
                temperature = 0.2,
                max_output_tokens = 2048,
                input = new List<object> {
                new {
                    role="system",
                    content=new[] {
                        new { type="input_text", text=cRespnseStructure }
                    }
                },
                new {
                    role="user",
                    content=userContent
                }
            }
            };

            string serialized = JsonConvert.SerializeObject(requestBody);
            HttpResponseMessage response = null;
            string responseJson = null;

            int maxRetries = 3;
            int delayMs = 1000;

            // Three attempts with waits of 1000 ms and then 2000 ms. A success breaks out of the
            // loop and parsing continues below. Any 5xx status or 429 retries, and any other
            // failing status throws at once.
            for (int attempt = 1; attempt <= maxRetries; attempt++) {
                try {
                    using (var content = new StringContent(serialized, Encoding.UTF8, "application/json")) {
                        response = await _httpClient.PostAsync("responses", content, cancellationToken);
                    }

                    // The body is read even for failures so that it can go into the
                    // OpenAiException.
                    responseJson = await response.Content.ReadAsStringAsync();

                    if (response.IsSuccessStatusCode)
                        break;

                    if ((int)response.StatusCode >= 500 || response.StatusCode == (System.Net.HttpStatusCode)429) {
                        if (attempt == maxRetries)
                            throw new OpenAiException("OpenAI error:", responseJson, userPrompt);
                        await Task.Delay(delayMs, cancellationToken);
                        delayMs *= 2;
                    }
                    else {
                        throw new OpenAiException("OpenAI error:", responseJson, userPrompt);
                    }
                }
                catch (HttpRequestException) {
                    if (attempt == maxRetries)
                        throw;
                    await Task.Delay(delayMs, cancellationToken);
                    delayMs *= 2;
                }
                catch (TaskCanceledException) when (!cancellationToken.IsCancellationRequested) {
                    if (attempt == maxRetries)
                        throw new TimeoutException("OpenAI request timed out.");

                    await Task.Delay(delayMs, cancellationToken);
                    delayMs *= 2;
                }
            }

            if (response == null)
                throw new OpenAiException("OpenAI request failed", responseJson, userPrompt);

            var obj = JObject.Parse(responseJson);
            // Only the first content part of the first output item is used, and the error or
            // status fields are not checked. A missing key along the path gives null, which the
            // next check reports as an empty response.
            string output = obj["output"]?[0]?["content"]?[0]?["text"]?.ToString();

            if (string.IsNullOrWhiteSpace(output))
                throw new OpenAiException("OpenAI returned empty response.", responseJson, userPrompt);

            // Missing usage fields give 0, so TotalTokens still sums cleanly.
            int inputTokens = obj["usage"]?["input_tokens"]?.Value<int>() ?? 0;
            int outputTokens = obj["usage"]?["output_tokens"]?.Value<int>() ?? 0;

            return new AiAdvisorResult {
                Advice = output.Trim(),
                InputTokens = inputTokens,
                OutputTokens = outputTokens,
                TotalTokens = inputTokens + outputTokens
            };
        }
    }
}
