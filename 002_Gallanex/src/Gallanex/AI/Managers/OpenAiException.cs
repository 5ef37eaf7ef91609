/*
 * Wraps a failed AI request in an exception that carries the raw response together with text ready
 * for display. Both constructors store the response, parse it for the API's error fields or its
 * first output text, and then derive the UI title, body, code and link from those fields and the
 * exception message. The parse has to run first because the UI step reads the fields it fills in.
 * ToString writes every field out for logs.
 */
using System;
using Newtonsoft.Json.Linq;

namespace Gallanex.AI.Managers;

public class OpenAiException : Exception
{
    /// <summary>
    /// Raw response text as given. GeneratedJson starts out with the same text, and only
    /// GeneratedJson appears in ToString.
    /// </summary>
    public string ResponseJson { get; }
    public string GeneratedJson { get; private set; }
    /// <summary>
    /// This is the only property a caller can set after construction. It plays no part in building
    /// the UI text and is only printed by ToString.
    /// </summary>
    public string DiagnosticDetails { get; set; }
    public string UserPrompt { get; private set; }

    // UI-friendly
    public string UiMessage { get; private set; }
    public string UiBody { get; private set; }
    public string UiCode { get; private set; }
    public string UiUrl { get; private set; }

    // API error properties
    public string ErrorType { get; private set; }
    /// <summary>
    /// These three stay null when the response is blank or unparsable, or when it has no error
    /// object; in that last case RawMessage is filled from the output text instead.
    /// </summary>
    public string ErrorCode { get; private set; }
    public string RawMessage { get; private set; }

    /// <summary>
    /// userPrompt is kept only so that ToString can show it.
    /// </summary>
    public OpenAiException(string message, string responseJson, string userPrompt = null)
        : base(message)
    {
        ResponseJson = responseJson;
        GeneratedJson = responseJson;
        UserPrompt = userPrompt;

        // ParseResponse must come before BuildUiContent, which chooses its branch from ErrorCode,
        // ErrorType and RawMessage.
        ParseResponse(responseJson);
        BuildUiContent(message);
    }

    public OpenAiException(string message, string responseJson, Exception inner, string userPrompt = null)
        : base(message, inner)
    {
        ResponseJson = responseJson;
        GeneratedJson = responseJson;
        UserPrompt = userPrompt;

        ParseResponse(responseJson);
        BuildUiContent(message);
    }

    /// <summary>
    /// Reads one of two shapes: an error object, whose message, type and code are taken, or a body
    /// whose first output's first content text becomes RawMessage. Blank input leaves every field
    /// null. Any exception while parsing is swallowed, so a body that is not JSON also leaves the
    /// fields null.
    /// </summary>
    private void ParseResponse(string json)
    {
        if (string.IsNullOrWhiteSpace(json))
            return;

        try
        {
            JObject jsonObj = JObject.Parse(json);
            JToken error = jsonObj["error"];

            // An explicit "error": null counts as no error, so the output path is tried instead.
            if (error != null && error.Type != JTokenType.Null)
            {
                RawMessage = error["message"]?.ToString();
                ErrorType = error["type"]?.ToString();
                ErrorCode = error["code"]?.ToString();
                return;
            }

            // Each ?. stops at a missing level. For example, {"output":[{}]} has no content
            // property, so this gives null and the placeholder text below is used.
            string outputText = jsonObj["output"]?[0]?["content"]?[0]?["text"]?.ToString();

            if (!string.IsNullOrWhiteSpace(outputText))
            {
                RawMessage = outputText;
            }
            else
            {
                RawMessage = "No output text found in response.";
            }
        }
        catch
        {
        }
    }

    /// <summary>
    /// Takes the first matching case in a fixed order: TRIAL_EXPIRED or DEMO_LIMIT anywhere in the
    /// exception message (case-insensitive), then the insufficient_quota code, then the
    /// invalid_request_error type, then the API's own text, then the exception message. For
    /// example, a message containing "DEMO_LIMIT" still shows Demo Limit Reached even when the body
    /// holds a quota error, because the message checks come first.
    /// </summary>
    private void BuildUiContent(string baseMessage)
    {
        UiMessage = "AI Error";
        UiBody = "An unexpected AI Studio error occurred.";
        // The fallback code is ErrorCode, else ErrorType, else UNKNOWN. The first four branches
        // below overwrite it.
        UiCode = ErrorCode ?? ErrorType ?? "UNKNOWN";
        UiUrl = null;

        if (
       !string.IsNullOrWhiteSpace(baseMessage)
       && baseMessage.IndexOf("TRIAL_EXPIRED", StringComparison.OrdinalIgnoreCase) >= 0)
        {
            UiMessage = "Trial Expired";
            UiBody =
                "Your trial period has ended.\n\nUpgrade now to continue using Impact AI and unlock full access to AI-powered reports, automations, and insights.";
            UiCode = UiBody;
            UiUrl = "https://www.store.example/item.aspx?sku=DCIMP8AI&Action=Add";
        }
        else if (
          !string.IsNullOrWhiteSpace(baseMessage)
          && baseMessage.IndexOf("DEMO_LIMIT", StringComparison.OrdinalIgnoreCase) >= 0)
        {
            UiMessage = "Demo Limit Reached";
            UiBody =
                 "You have reached today’s Trial Mode limit.\r\n\r\nTrial Mode allows a limited number of AI requests per day so you can test Impact AI Studio\r\n\r\nPlease try again tomorrow or activate your subscription using the link below.";

         
            UiCode = UiBody;
            UiUrl = "https://www.store.example/item.aspx?sku=DCIMP8AI&Action=Add";
        }
        else if (string.Equals(ErrorCode, "insufficient_quota", StringComparison.OrdinalIgnoreCase))
        {
            UiMessage = "Usage Limit Reached";
            UiBody = "You have exceeded your AI Studio usage quota.\n\nPlease check your plan or upgrade to continue.";
            UiCode = "QUOTA_EXCEEDED";
            UiUrl = "https://developers.openai.com/api/docs/guides/rate-limits";
        }
        else if (string.Equals(ErrorType, "invalid_request_error", StringComparison.OrdinalIgnoreCase))
        {
            UiMessage = "Invalid Request";
            UiBody = "The request sent to AI Studio was invalid.\n\nPlease adjust your input and try again.";
            UiCode = "INVALID_REQUEST";
        }
        else if (!string.IsNullOrWhiteSpace(RawMessage))
        {
            UiMessage = "AI Error";
            UiBody = RawMessage;
        }
        else if (!string.IsNullOrWhiteSpace(baseMessage))
        {
            UiMessage = "AI Error";
            UiBody = baseMessage;
        }
    }

    /// <summary>
    /// Uses the same test as the quota branch. It can still be true when a TRIAL_EXPIRED or
    /// DEMO_LIMIT message took precedence in the UI text.
    /// </summary>
    public bool IsQuotaError => string.Equals(ErrorCode, "insufficient_quota", StringComparison.OrdinalIgnoreCase);

    /// <summary>
    /// Null fields concatenate as empty text, so every heading is always present in the output.
    /// </summary>
    public override string ToString()
    {
        return
      "Message:\r\n" + Message
      + "\r\n\r\nUserPrompt:\r\n" + UserPrompt
      + "\r\n\r\nUiMessage:\r\n" + UiMessage
      + "\r\n\r\nUiBody:\r\n" + UiBody
      + "\r\n\r\nUiCode:\r\n" + UiCode
      + "\r\n\r\nUiUrl:\r\n" + UiUrl
      + "\r\n\r\nErrorType:\r\n" + ErrorType
      + "\r\n\r\nErrorCode:\r\n" + ErrorCode
      + "\r\n\r\nDiagnosticDetails:\r\n" + DiagnosticDetails
      + "\r\n\r\nGeneratedJson:\r\n" + GeneratedJson
      + "\r\n\r\nRawMessage:\r\n" + RawMessage;
    }
}
