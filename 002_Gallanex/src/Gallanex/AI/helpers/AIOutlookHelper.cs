/*
 * Opens a new Outlook mail item through late-bound COM calls made with reflection, writes the
 * caller's HTML or plain-text body ahead of the content Outlook already put in the item, and sends
 * it only when the mode asks for that. Both Create methods keep one order: get or start Outlook,
 * create the item, set To and Subject, Display, read the existing body, merge, write it back,
 * optionally Send, then release both COM references in finally, even after a failure. The Draft
 * wrappers fix the mode so the message stays open and unsent.
 */
using System;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Gallanex.AI.helpers
{
    public static class AiOutlookHelper
    {
        public static void CreateHtmlEmail(string toEmail, string subject, string htmlBody, string sendMode = "DRAFT")
        {
            // A blank recipient makes the call a silent no-op, with no Outlook window and no
            // error.
            if (string.IsNullOrWhiteSpace(toEmail))
                return;

            if (subject == null)
                subject = string.Empty;

            if (htmlBody == null)
                htmlBody = string.Empty;

            object outlookApp = null;
            object mailItem = null;

            try
            {
                outlookApp = GetOutlookApplication();

                // When Outlook is neither running nor registered, this exception is raised; the
                // finally block still runs and skips the null references.
                if (outlookApp == null)
                    throw new Exception("Microsoft Outlook is not available.");

                mailItem = outlookApp.GetType()
                    .InvokeMember("CreateItem", BindingFlags.InvokeMethod, null, outlookApp, new object[] { 0 });

                SetComProperty(mailItem, "To", toEmail);
                SetComProperty(mailItem, "Subject", subject);

                // Display comes before the body is read so that content Outlook adds when showing
                // the item, such as a default signature, is present and survives the merge.
                DisplayMailItem(mailItem);

                string existingHtmlBody = GetComPropertyString(mailItem, "HTMLBody");
                string mergedHtmlBody = MergeHtmlBodyWithSignature(htmlBody, existingHtmlBody);

                // Setting HTMLBody replaces the whole body, which is why the existing content was
                // merged in first.
                SetComProperty(mailItem, "HTMLBody", mergedHtmlBody);

                if (IsSendNow(sendMode))
                {
                    mailItem.GetType()
                        .InvokeMember("Send", BindingFlags.InvokeMethod, null, mailItem, null);
                }
            }
            finally
            {
                // The item is released before the application; this drops only this process's
                // references to them.
                ReleaseComObject(mailItem);
                ReleaseComObject(outlookApp);
            }
        }

        public static void CreateTextEmail(string toEmail, string subject, string textBody, string sendMode = "DRAFT")
        {
            if (string.IsNullOrWhiteSpace(toEmail))
                return;

            if (subject == null)
                subject = string.Empty;

            if (textBody == null)
                textBody = string.Empty;

            object outlookApp = null;
            object mailItem = null;

            try
            {
                outlookApp = GetOutlookApplication();

                if (outlookApp == null)
                    throw new Exception("Microsoft Outlook is not available.");

                mailItem = outlookApp.GetType()
                    .InvokeMember("CreateItem", BindingFlags.InvokeMethod, null, outlookApp, new object[] { 0 });

                SetComProperty(mailItem, "To", toEmail);
                SetComProperty(mailItem, "Subject", subject);

                DisplayMailItem(mailItem);

                // The text path uses Body instead of HTMLBody and joins the parts with line breaks
                // rather than markup.
                string existingTextBody = GetComPropertyString(mailItem, "Body");
                string mergedTextBody = MergeTextBodyWithSignature(textBody, existingTextBody);

                SetComProperty(mailItem, "Body", mergedTextBody);

                if (IsSendNow(sendMode))
                {
                    mailItem.GetType()
                        .InvokeMember("Send", BindingFlags.InvokeMethod, null, mailItem, null);
                }
            }
            finally
            {
                ReleaseComObject(mailItem);
                ReleaseComObject(outlookApp);
            }
        }

        public static void CreateHtmlEmailDraft(string toEmail, string subject, string htmlBody)
        {
            CreateHtmlEmail(toEmail, subject, htmlBody, "DRAFT");
        }

        public static void CreateTextEmailDraft(string toEmail, string subject, string textBody)
        {
            CreateTextEmail(toEmail, subject, textBody, "DRAFT");
        }

        private static void DisplayMailItem(object mailItem)
        {
            if (mailItem == null)
                return;

            // Display(false) opens a non-modal window, so the call returns without waiting for the
            // user.
            mailItem.GetType()
                .InvokeMember("Display", BindingFlags.InvokeMethod, null, mailItem, new object[] { false });
        }

        private static string MergeHtmlBodyWithSignature(string htmlBody, string signatureHtml)
        {
            if (htmlBody == null)
                htmlBody = string.Empty;

            if (signatureHtml == null)
                signatureHtml = string.Empty;

            // Only the inner part of the caller's body tag is used, so a full HTML document is not
            // nested inside the signature's document.
            string inputBody = ExtractHtmlBodyContent(htmlBody);

            if (string.IsNullOrWhiteSpace(signatureHtml))
                return inputBody;

            if (string.IsNullOrWhiteSpace(inputBody))
                return signatureHtml;

            int bodyStartIndex = signatureHtml.IndexOf("<body", StringComparison.OrdinalIgnoreCase);

            if (bodyStartIndex >= 0)
            {
                int bodyTagEndIndex = signatureHtml.IndexOf(">", bodyStartIndex);

                if (bodyTagEndIndex >= 0)
                {
                    // The caller's content goes right after the signature's opening body tag:
                    // signature "<body class=a><p>Sig</p></body>" with body "<p>Hi</p>" gives
                    // "<body class=a><p>Hi</p><br><br><p>Sig</p></body>".
                    return signatureHtml.Insert(bodyTagEndIndex + 1, inputBody + "<br><br>");
                }
            }

            return inputBody + "<br><br>" + signatureHtml;
        }

        private static string ExtractHtmlBodyContent(string html)
        {
            if (string.IsNullOrWhiteSpace(html))
                return string.Empty;

            int bodyStartIndex = html.IndexOf("<body", StringComparison.OrdinalIgnoreCase);

            if (bodyStartIndex < 0)
                return html;

            int bodyTagEndIndex = html.IndexOf(">", bodyStartIndex);

            if (bodyTagEndIndex < 0)
                return html;

            // The closing tag is searched for only after the opening one; when it is missing,
            // everything after the opening tag is returned.
            int bodyEndIndex = html.IndexOf("</body>", bodyTagEndIndex, StringComparison.OrdinalIgnoreCase);

            if (bodyEndIndex > bodyTagEndIndex)
            {
                return html.Substring(bodyTagEndIndex + 1, bodyEndIndex - bodyTagEndIndex - 1);
            }

            return html.Substring(bodyTagEndIndex + 1);
        }

        private static string MergeTextBodyWithSignature(string textBody, string signatureText)
        {
            if (textBody == null)
                textBody = string.Empty;

            if (signatureText == null)
                signatureText = string.Empty;

            if (string.IsNullOrWhiteSpace(signatureText))
                return textBody;

            if (string.IsNullOrWhiteSpace(textBody))
                return signatureText;

            // Whitespace between the parts is trimmed, leaving one blank line: "Hi\n" and "\nSig"
            // give "Hi", two newlines, then "Sig".
            return textBody.TrimEnd() + Environment.NewLine + Environment.NewLine + signatureText.TrimStart();
        }

        private static bool IsSendNow(string sendMode)
        {
            if (string.IsNullOrWhiteSpace(sendMode))
                return false;

            string mode = sendMode.Trim().ToUpperInvariant();

            // The mode is trimmed and upper-cased, so " send now " sends; any other text, DRAFT
            // included, leaves the item shown but unsent.
            return mode == "SEND" || mode == "SEND NOW" || mode == "SENDNOW" || mode == "NOW";
        }

        private static object GetOutlookApplication()
        {
            object outlookApp = null;

            try
            {
                // A running Outlook is reused first; GetActiveObject throws when none is running,
                // which counts as not found.
                outlookApp = Marshal.GetActiveObject("Outlook.Application");
            }
            catch
            {
                outlookApp = null;
            }

            if (outlookApp != null)
                return outlookApp;

            Type outlookType = Type.GetTypeFromProgID("Outlook.Application");

            if (outlookType == null)
                return null;

            // Otherwise a new instance is started from the ProgID; null comes back only when the
            // ProgID is not registered.
            return Activator.CreateInstance(outlookType);
        }

        private static void SetComProperty(object comObject, string propertyName, object value)
        {
            if (comObject == null)
                return;

            comObject.GetType()
                .InvokeMember(propertyName, BindingFlags.SetProperty, null, comObject, new object[] { value });
        }

        private static string GetComPropertyString(object comObject, string propertyName)
        {
            if (comObject == null)
                return string.Empty;

            object value = comObject.GetType()
                .InvokeMember(propertyName, BindingFlags.GetProperty, null, comObject, null);

            if (value == null)
                return string.Empty;

            return Convert.ToString(value);
        }

        private static void ReleaseComObject(object comObject)
        {
            try
            {
                if (comObject != null && Marshal.IsComObject(comObject))
                {
                    // FinalReleaseComObject drops the wrapper's reference count to zero; errors
                    // here are swallowed so that cleanup cannot replace an exception already
                    // thrown in the try block.
                    Marshal.FinalReleaseComObject(comObject);
                }
            }
            catch
            {
            }
        }
    }
}
