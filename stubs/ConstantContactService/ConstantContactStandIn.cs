// Stand-in for the Constant Contact v3 API and its token endpoint (no type of the service): listens on
// 127.0.0.1 and answers the calls the project's client makes, from what it is sent.
//   POST {base}/contacts/sign_up_form   keeps the contact by e-mail; "created" the first time, then "updated"
//   GET  {base}/contact_lists           the lists named in the contacts' list_memberships, with their counts
//   POST /token                         grant_type=refresh_token: a new access token, the refresh token kept
// Calls to the API without a bearer token are refused (401).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Web.Script.Serialization;

namespace ConstantContactService
{
    public class ConstantContactStandIn : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly JavaScriptSerializer json = new JavaScriptSerializer();
        private readonly Dictionary<string, Dictionary<string, object>> contacts =
            new Dictionary<string, Dictionary<string, object>>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, string> contactIds = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private Thread thread;

        /// <summary>http://127.0.0.1:PORT/ (ends with "/").</summary>
        public string Prefix { get; private set; }

        public ConstantContactStandIn(int port)
        {
            Prefix = "http://127.0.0.1:" + port + "/";
            listener.Prefixes.Add(Prefix);
        }

        /// <summary>The contacts received, by e-mail address: the JSON objects as sent.</summary>
        public IDictionary<string, Dictionary<string, object>> Contacts { get { lock (contacts) return new Dictionary<string, Dictionary<string, object>>(contacts); } }

        public void Start()
        {
            listener.Start();
            thread = new Thread(Serve) { IsBackground = true };
            thread.Start();
        }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); }
                catch (Exception) { return; }
                try { Answer(ctx); }
                catch (Exception ex) { Reply(ctx, 500, "{\"error\":" + json.Serialize(ex.Message) + "}"); }
            }
        }

        private void Answer(HttpListenerContext ctx)
        {
            string path = ctx.Request.Url.AbsolutePath.TrimEnd('/');
            string body;
            using (var reader = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) body = reader.ReadToEnd();

            if (path.EndsWith("/token", StringComparison.OrdinalIgnoreCase) && ctx.Request.HttpMethod == "POST")
            {
                var form = System.Web.HttpUtility.ParseQueryString(body);
                if (form["grant_type"] == "refresh_token" && !string.IsNullOrEmpty(form["refresh_token"]))
                    Reply(ctx, 200, json.Serialize(new Dictionary<string, object> {
                        { "access_token", Guid.NewGuid().ToString("N") }, { "refresh_token", form["refresh_token"] },
                        { "token_type", "Bearer" }, { "expires_in", 7200 } }));
                else
                    Reply(ctx, 400, "{\"error\":\"invalid_grant\"}");
                return;
            }

            string auth = ctx.Request.Headers["Authorization"] ?? "";
            if (!auth.StartsWith("Bearer ") || auth.Length <= 7)
            {
                Reply(ctx, 401, "{\"error_key\":\"unauthorized\"}");
                return;
            }

            if (path.EndsWith("/contacts/sign_up_form", StringComparison.OrdinalIgnoreCase) && ctx.Request.HttpMethod == "POST")
            {
                var contact = json.Deserialize<Dictionary<string, object>>(body);
                object email;
                if (contact == null || !contact.TryGetValue("email_address", out email) || string.IsNullOrWhiteSpace(Convert.ToString(email)))
                {
                    Reply(ctx, 400, "{\"error_key\":\"email_address required\"}");
                    return;
                }
                string action;
                string id;
                lock (contacts)
                {
                    string key = Convert.ToString(email);
                    action = contacts.ContainsKey(key) ? "updated" : "created";
                    if (!contactIds.TryGetValue(key, out id)) contactIds[key] = id = Guid.NewGuid().ToString();
                    contacts[key] = contact;
                }
                Reply(ctx, action == "created" ? 201 : 200, json.Serialize(new Dictionary<string, object> { { "contact_id", id }, { "action", action } }));
                return;
            }

            if (path.EndsWith("/contact_lists", StringComparison.OrdinalIgnoreCase) && ctx.Request.HttpMethod == "GET")
            {
                var counts = new Dictionary<string, int>();
                lock (contacts)
                    foreach (var c in contacts.Values)
                    {
                        object lists;
                        if (c.TryGetValue("list_memberships", out lists) && lists is System.Collections.IEnumerable)
                            foreach (object l in (System.Collections.IEnumerable)lists)
                            {
                                string id = Convert.ToString(l);
                                int n;
                                counts.TryGetValue(id, out n);
                                counts[id] = n + 1;
                            }
                    }
                var result = counts.Select(p => new Dictionary<string, object> { { "list_id", p.Key }, { "name", p.Key }, { "membership_count", p.Value } }).ToList();
                Reply(ctx, 200, json.Serialize(new Dictionary<string, object> { { "lists", result } }));
                return;
            }

            Reply(ctx, 404, "{\"error_key\":\"not found\"}");
        }

        private static void Reply(HttpListenerContext ctx, int status, string text)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(text);
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = "application/json";
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }

        public void Dispose()
        {
            if (listener.IsListening) listener.Stop();
            listener.Close();
        }
    }
}
