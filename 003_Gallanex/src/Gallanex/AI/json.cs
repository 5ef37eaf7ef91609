/*
 * Turns JSON text into readable HTML pages or color-coded RTF, and also serializes a DataSet to
 * JSON and checks whether a string is JSON. The HTML builders pretty-print through Pretty, which
 * falls back to the raw text when parsing fails, and they HTML-encode what they insert. JsonToRtf
 * parses the text first and walks the token tree recursively in WriteToken, using Indent for two
 * spaces per level, Color to pick a color-table entry and Escape for RTF text. IsJson reports
 * whether a string parses, optionally only as an object or array.
 */
using DevExpress.XtraPrinting.Native;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.API.Native;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Net;
using System.Text;
using System.Windows.Forms;


namespace Gallanex.AI
{
    internal class json
    {
        /// <summary>
        /// Each table becomes a property named after the table, holding an array of row objects
        /// keyed by column name; a table with no rows gives an empty array.
        /// </summary>
        private string DataSetToJson(DataSet ds)
        {
            Dictionary<string, object> data = new Dictionary<string, object>();
            foreach (DataTable table in ds.Tables)
            {
                var tableRows = new List<Dictionary<string, object>>();
                foreach (DataRow row in table.Rows)
                {
                    var rowDict = new Dictionary<string, object>();
                    foreach (DataColumn col in table.Columns)
                    {
                        rowDict[col.ColumnName] = row[col];
                    }
                    tableRows.Add(rowDict);
                }
                data[table.TableName] = tableRows;
            }
            return JsonConvert.SerializeObject(data, Formatting.Indented);
        }
        /// <summary>
        /// Accepts any input: unparsable text is shown as it is, and the title and the &lt;pre&gt;
        /// content are HTML-encoded so markup inside the JSON appears literally.
        /// </summary>
        public static string JsonToHtmlPage(string json, string title = "JSON")
        {
            // Pretty-print (use Newtonsoft) and escape for <pre>
            string pretty = Pretty(json);
            var sb = new StringBuilder();
            sb.Append("<!doctype html><html><head><meta charset=\"utf-8\">")
              .Append("<title>").Append(HtmlEncode(title)).Append("</title>")
              .Append("<style>")
              .Append("body{font-family:Segoe UI,Arial,sans-serif;margin:16px}")
              .Append("pre{background:#f7f7f9;padding:12px;border-radius:6px;overflow:auto;border:1px solid #eee}")
              .Append("</style></head><body><pre>")
              .Append(WebUtility.HtmlEncode(pretty))
              .Append("</pre></body></html>");
            return sb.ToString();
        }
        /// <summary>
        /// Reads error.message, error.type and error.code from a payload shaped like
        /// {"error":{...}}; type "server_error" with code "timeout" gives the heading "server_error
        /// — timeout". When the root is not an object or has no error object, all three stay null,
        /// the heading falls back to "Error" and only the raw dump follows.
        /// </summary>
        public static string OpenAIErrorToHtml(string json, string title = "OpenAI Error")
        {
            // Parse the error payload safely
            JToken root = SafeParse(json);
            JObject err = (root as JObject)?["error"] as JObject;
            string msg = err?["message"]?.ToString();
            string type = err?["type"]?.ToString();
            string code = err?["code"]?.ToString();

            // The raw payload is always shown below the parsed fields, indented if it parses.
            string pretty = Pretty(json);

            var sb = new StringBuilder();
            sb.Append("<!doctype html><html><head><meta charset=\"utf-8\">")
              .Append("<title>").Append(HtmlEncode(title)).Append("</title>")
              .Append("<style>")
              .Append("body{font-family:Segoe UI,Arial,sans-serif;margin:16px}")
              .Append(".card{border:1px solid #ddd;border-radius:8px;padding:16px;box-shadow:0 1px 3px rgba(0,0,0,.06)}")
              .Append("pre{background:#f7f7f9;padding:12px;border-radius:6px;overflow:auto;border:1px solid #eee}")
              .Append(".muted{color:#666;font-size:12px}")
              .Append("</style></head><body>")
              .Append("<div class='card'>")
              .Append("<h2>").Append(HtmlEncode(type ?? "Error"))
              .Append(!string.IsNullOrEmpty(code) ? " — " + HtmlEncode(code) : "")
              .Append("</h2>");

            if (!string.IsNullOrWhiteSpace(msg))
                sb.Append("<p>").Append(HtmlEncode(msg)).Append("</p>");

            sb.Append("<div class='muted'>Raw response:</div>")
              .Append("<pre>")
              .Append(WebUtility.HtmlEncode(pretty))
              .Append("</pre></div></body></html>");

            return sb.ToString();
        }

        // ---------- Helpers ----------
        private static string Pretty(string json)
        {
            // Any parse failure returns the input unchanged, with null becoming an empty string,
            // so callers always get a string.
            try { return JToken.Parse(json).ToString(Formatting.Indented); }
            catch { return json ?? string.Empty; }
        }
        private static JToken SafeParse(string json)
        {
            // Failure gives null, which the null-conditional lookups in OpenAIErrorToHtml carry
            // through to null fields.
            try { return JToken.Parse(json); }
            catch { return null; }
        }
        private static string HtmlEncode(string s)
               => WebUtility.HtmlEncode(s ?? string.Empty);

        /// <summary>
        /// JToken.Parse throws on invalid JSON before any RTF is written, so callers get the
        /// exception rather than partial output.
        /// </summary>
        public static string JsonToRtf(string json, string title = "JSON")
        {
            // Parse first so we fail gracefully on invalid JSON
            JToken token = JToken.Parse(json);

            // RTF color table indexes (1-based)
            // 1 = black, 2 = red-ish, 3 = teal, 4 = blue, 5 = purple
            var sb = new StringBuilder();
            sb.Append(@"{\rtf1\ansi\deff0");
            sb.Append(@"{\fonttbl{\f0 Consolas;}}");
            // The empty entry before the first semicolon is color 0, which is why the listed
            // colors start at index 1.
            sb.Append(@"{\colortbl ;\red0\green0\blue0;\red163\green21\blue21;\red43\green145\blue175;\red0\green0\blue255;\red128\green0\blue128;}");
            sb.Append(@"\fs18 "); // default size (9pt)

            if (!string.IsNullOrEmpty(title))
            {
                // A non-empty title is printed in bold on its own line above the tree.
                sb.Append(@"\b ")
                  .Append(Escape(title))
                  .Append(@"\b0\line ");
            }

            WriteToken(token, 0, sb);

            sb.Append('}'); // close rtf
            return sb.ToString();
        }

        /// <summary>
        /// Containers print their opening bracket and a line break, then each child on its own line
        /// one level deeper with a comma after all but the last, then the closing bracket at the
        /// parent's indent; {"a":[1,true]} renders as {, then "a": [ at two spaces, 1, and true at
        /// four, ] at two, then }.
        /// </summary>
        private static void WriteToken(JToken token, int indent, StringBuilder sb)
        {
            switch (token.Type)
            {
                case JTokenType.Object:
                    var obj = (JObject)token;
                    sb.Append(Escape("{")).Append(@"\line ");
                    int i = 0, count = obj.Count;
                    foreach (var prop in obj.Properties())
                    {
                        Indent(indent + 1, sb);
                        // key (purple)
                        Color(5, sb).Append(Escape($"\"{prop.Name}\"")).Append(@"\cf1 ")
                                   .Append(Escape(": "));
                        WriteToken(prop.Value, indent + 1, sb);
                        if (++i < count) sb.Append(Escape(","));
                        sb.Append(@"\line ");
                    }
                    Indent(indent, sb);
                    sb.Append(Escape("}"));
                    break;

                case JTokenType.Array:
                    var arr = (JArray)token;
                    sb.Append(Escape("[")).Append(@"\line ");
                    for (int k = 0; k < arr.Count; k++)
                    {
                        Indent(indent + 1, sb);
                        WriteToken(arr[k], indent + 1, sb);
                        if (k < arr.Count - 1) sb.Append(Escape(","));
                        sb.Append(@"\line ");
                    }
                    Indent(indent, sb);
                    sb.Append(Escape("]"));
                    break;

                case JTokenType.String:
                    // Each colored value ends with \cf1 so the following text is black again; the
                    // string is wrapped in quotes as it is, and Escape turns its newlines into
                    // \line.
                    Color(2, sb).Append(Escape($"\"{token.Value<string>()}\"")).Append(@"\cf1 ");
                    break;

                case JTokenType.Integer:
                case JTokenType.Float:
                    // Invariant culture keeps a dot as the decimal mark on systems that use a
                    // comma, so 1.5 never prints as 1,5.
                    Color(3, sb).Append(Escape(Convert.ToString(((JValue)token).Value, CultureInfo.InvariantCulture))).Append(@"\cf1 ");
                    break;

                case JTokenType.Boolean:
                    // Booleans and null share color 4 and need no escaping.
                    Color(4, sb).Append(((bool)((JValue)token).Value) ? "true" : "false").Append(@"\cf1 ");
                    break;

                case JTokenType.Null:
                    Color(4, sb).Append("null").Append(@"\cf1 ");
                    break;

                // Dates, GUIDs and other value kinds are cast to JValue and shown as a quoted
                // string of the underlying value.
                default:
                    // Date, Guid, Raw, Comment, etc.
                    Color(2, sb).Append(Escape($"\"{((JValue)token).Value}\"")).Append(@"\cf1 ");
                    break;
            }
        }

        private static void Indent(int level, StringBuilder sb)
        {
            // Two spaces per level, so level 3 writes six spaces.
            for (int i = 0; i < level * 2; i++) sb.Append(' ');
        }

        /// <summary>
        /// Writes \cfN followed by a space to end the control word, and returns the builder so text
        /// can be chained after it.
        /// </summary>
        private static StringBuilder Color(int colorIndex, StringBuilder sb) => sb.Append(@"\cf").Append(colorIndex).Append(' ');

        /// <summary>
        /// Escapes backslash and braces like EscapeRtf, but also drops carriage returns and turns
        /// each newline into \line, so "a\r\nb" becomes a\line b.
        /// </summary>
        private static string Escape(string s)
        {
            if (string.IsNullOrEmpty(s)) return string.Empty;
            var sb = new StringBuilder(s.Length + 16);
            foreach (char ch in s)
            {
                switch (ch)
                {
                    case '\\': sb.Append(@"\\"); break;
                    case '{': sb.Append(@"\{"); break;
                    case '}': sb.Append(@"\}"); break;
                    case '\r': break;
                    case '\n': sb.Append(@"\line "); break;
                    default:
                        if (ch > 127) // ASCII-safe RTF
                            sb.Append(@"\u").Append((short)ch).Append('?');
                        else sb.Append(ch);
                        break;
                }
            }
            return sb.ToString();
        }

        /// <summary>
        /// With requireContainer set, trimmed text that does not start with { or [ is rejected
        /// before parsing, so "42" is false, but true when the flag is false. Only
        /// JsonReaderException is caught.
        /// </summary>
        public static bool IsJson(string s, bool requireContainer = true)
        {
            if (string.IsNullOrWhiteSpace(s)) return false;

            s = s.Trim();
            if (requireContainer && s.Length > 0 && s[0] != '{' && s[0] != '[')
                return false;

            try
            {
                JToken t = JToken.Parse(s);
                if (!requireContainer) return true;

                return t.Type == JTokenType.Object || t.Type == JTokenType.Array;
            }
            catch (JsonReaderException)
            {
                return false;
            }
        }
    }
}
