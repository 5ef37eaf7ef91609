using System;
using System.Collections.Generic;

namespace Gallanex.AI.UI.AI.Controls {
    /// <summary>
    /// Event data raised when the composer wants to send text along with optional attachments.
    /// </summary>
    public class SendRequestedEventArgs : EventArgs {
        /// <summary>
        /// Text as entered by the user (may be empty so host can decide validation).
        /// </summary>
        public string Text { get; private set; }

        /// <summary>
        /// Local file system paths that should be uploaded with this send.
        /// </summary>
        public List<string> Attachments { get; private set; }

        /// <summary>
        /// Handlers can always read Attachments without a null check; a null list becomes an empty
        /// one, while the caller's own list is stored as passed.
        /// </summary>
        public SendRequestedEventArgs(string text, List<string> attachments) {
            Text = text;
            Attachments = attachments ?? new List<string>();
        }
    }
}
