/*
 * Catches key-down messages before they are dispatched and, only while the given editor has focus,
 * turns Ctrl+C, Ctrl+V and Ctrl+X into the editor's own Copy, Paste and Cut calls.
 */
using System.Windows.Forms;
using DevExpress.XtraRichEdit;

namespace Gallanex.AI.UI.AI.Controls {
    /// <summary>
    /// Intercepts Ctrl+C / Ctrl+V / Ctrl+X in the input editor and routes to editor actions.
    /// </summary>
    public class RichEditMessageFilter : IMessageFilter {
        private readonly RichEditControl _editor;
        private const int WM_KEYDOWN = 0x100;

        public RichEditMessageFilter(RichEditControl editor) {
            _editor = editor;
        }

        public bool PreFilterMessage(ref Message m) {
            if (m.Msg == WM_KEYDOWN && _editor != null && _editor.Focused) {
                // WParam carries the virtual-key code; OR-ing in the live modifier state makes,
                // for example, C plus Ctrl equal Keys.C | Keys.Control.
                Keys keyData = (Keys)(int)m.WParam | Control.ModifierKeys;
                if (keyData == (Keys.C | Keys.Control)) {
                    // Returning true consumes the message, so the keystroke is not handled a
                    // second time.
                    _editor.Copy(); return true;
                }
                if (keyData == (Keys.V | Keys.Control)) {
                    _editor.Paste(); return true;
                }
                if (keyData == (Keys.X | Keys.Control)) {
                    _editor.Cut(); return true;
                }
            }
            return false;
        }
    }
}
