// Stands in for the registration / licence web service (the SOAP service WebRegistration.asmx that
// Gallanex.Common.WebService.WebRegistration.WebRegistration calls). It ALWAYS REFUSES: every call is
// answered, in the SOAP form the proxy reads, with a refusal of the type the caller expects:
// no subscription rows, no registered fingerprint, no account, and a register reply that is not an
// 8-character install code. It makes no key and registers nothing.
using System;
using System.Data;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Serialization;

namespace RegistrationService
{
    public sealed class WebRegistrationService : IDisposable
    {
        /// <summary>The address the proxies' setting names (My.Settings of Gallanex.Common.WebService).</summary>
        public const string DefaultPrefix = "http://127.0.0.1:8731/";

        /// <summary>The text of every refused register, unregister and fingerprint call.</summary>
        public const string Refusal = "ERROR: registration refused";

        private readonly HttpListener listener = new HttpListener();
        private Thread worker;

        public WebRegistrationService(string prefix = DefaultPrefix)
        {
            listener.Prefixes.Add(prefix);
        }

        public void Start()
        {
            listener.Start();
            worker = new Thread(Serve) { IsBackground = true };
            worker.Start();
        }

        public void Dispose()
        {
            try { listener.Stop(); listener.Close(); } catch (ObjectDisposedException) { }
        }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (HttpListenerException) { return; }
                catch (ObjectDisposedException) { return; }
                catch (InvalidOperationException) { return; }
                try { Answer(context); }
                catch (Exception) { try { context.Response.Abort(); } catch (Exception) { } }
            }
        }

        private void Answer(HttpListenerContext context)
        {
            using (var reader = new StreamReader(context.Request.InputStream)) reader.ReadToEnd();
            // SOAPAction: "http://registration.example/webservices/ImpactV8GetSubscriptionStatus"
            string action = (context.Request.Headers["SOAPAction"] ?? "").Trim('"');
            int cut = action.LastIndexOf('/');
            string ns = cut >= 0 ? action.Substring(0, cut + 1) : "";
            string method = action.Substring(cut + 1);

            string body = "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>"
                + "<" + method + "Response xmlns=\"" + ns + "\">" + RefusedResult(method, ns) + "</" + method + "Response>"
                + "</soap:Body></soap:Envelope>";
            byte[] bytes = Encoding.UTF8.GetBytes(body);
            context.Response.StatusCode = 200;
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.OutputStream.Close();
        }

        // The refusal of each kind of call, by what the callers read from its result.
        private static string RefusedResult(string method, string ns)
        {
            string element = method + "Result";
            if (method.Contains("GetSubscriptionStatus"))
                return Serialize(new DataTable("Subscription"), element, ns);   // no subscription row
            if (method.StartsWith("getResellers") || method.StartsWith("getReseller") || method.StartsWith("AccountSubscriptions")
                || method.StartsWith("AccountNotForResells") || method == "getlastUsed")
            {
                var set = new DataSet("Result");
                set.Tables.Add(new DataTable("Table"));
                return Serialize(set, element, ns);                                // nothing found
            }
            if (method == "AccountExists" || method == "AccountSendForgottonPassword")
                return "<" + element + ">false</" + element + ">";
            if (method == "AccountType" || method == "AccountCreate")
                return "<" + element + ">0</" + element + ">";                    // 0 = no partner account
            return "<" + element + ">" + Refusal + "</" + element + ">";
        }

        private static string Serialize(object value, string element, string ns)
        {
            var serializer = new XmlSerializer(value.GetType(), new XmlRootAttribute(element) { Namespace = ns });
            var text = new StringBuilder();
            using (var writer = System.Xml.XmlWriter.Create(text, new System.Xml.XmlWriterSettings { OmitXmlDeclaration = true }))
                serializer.Serialize(writer, value);
            return text.ToString();
        }

        /// <summary>Serves at the prefix given (or the default) until the process is stopped.</summary>
        public static void Main(string[] args)
        {
            using (var service = new WebRegistrationService(args.Length > 0 ? args[0] : DefaultPrefix))
            {
                service.Start();
                Console.WriteLine("Registration service stand-in (always refuses) at " + (args.Length > 0 ? args[0] : DefaultPrefix));
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
