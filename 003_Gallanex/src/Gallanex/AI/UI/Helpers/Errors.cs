/*
 * Shows an exception to the user in a modal error box titled Impact AI Studio. When the inner
 * exception's message has text, that message is added too, one level deep.
 */
using System;
using System.Windows.Forms;

namespace Gallanex.AI.UI.helpers
{
    internal class Errors
    {
        public static void ShowError(Exception ex)
        {
            if (ex == null)
            {
                MessageBox.Show(
                    "An unknown error occurred.",
                    "Impact AI Studio",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error);

                return;
            }

            string message = "An error occurred while processing your request.\n\n";

            message += "Details:\n" + ex.Message;

            // Only the first inner exception is read. For example, Message "Timeout" with an inner
            // "Host unreachable" shows Details: Timeout and then Additional Info: Host
            // unreachable.
            if (ex.InnerException != null &&
                !string.IsNullOrWhiteSpace(ex.InnerException.Message))
            {
                message += "\n\nAdditional Info:\n"
                    + ex.InnerException.Message;
            }

            MessageBox.Show(
                message,
                "Impact AI Studio",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error);
        }
    }
}
