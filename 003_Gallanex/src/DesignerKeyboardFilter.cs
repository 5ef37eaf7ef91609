/*
 * Application-wide message filter that turns key presses into designer commands on a
 * DesignOverlay. It reacts only to WM_KEYDOWN while the overlay exists, is visible and holds
 * focus. It maps Delete, Ctrl+C/X/V/Z/Y/D and the arrow keys to overlay calls, and returns true
 * for each key it handled so the focused control never receives it. Other messages and keys pass
 * on unchanged.
 */
using System.Diagnostics;
using System.Windows.Forms;



    public class DesignerKeyboardFilter : IMessageFilter
    {
        private const int WM_KEYDOWN = 0x0100;

        private readonly DesignOverlay overlay;

        public DesignerKeyboardFilter(DesignOverlay overlay)
        {
            this.overlay = overlay;
        }

        [DebuggerNonUserCode]
        public bool PreFilterMessage(ref Message m)
        {
            if (m.Msg != WM_KEYDOWN)
                return false;

            // Only act when overlay is visible and has focus
            if (overlay == null || overlay.IsDisposed || !overlay.Visible)
                return false;

            // ContainsFocus is also true when a child of the overlay has focus, so keys typed into
            // other windows of the application are left alone.
            if (!overlay.ContainsFocus)
                return false;

            // For WM_KEYDOWN, WParam holds the virtual-key code, which matches the Keys values
            // without modifiers. Ctrl and Shift are read from Control.ModifierKeys at the moment
            // the message is filtered.
            Keys keyCode = (Keys)(int)m.WParam;
            bool ctrl = (Control.ModifierKeys & Keys.Control) == Keys.Control;
            // Holding Shift makes arrow moves ten times larger; for example, Shift+Left calls
            // MoveSelectedButton(-10, 0).
            int step = (Control.ModifierKeys & Keys.Shift) == Keys.Shift ? 10 : 1;

            switch (keyCode)
            {
                case Keys.Delete:
                    overlay.RemoveSelectedButton();
                    return true;

                case Keys.C:
                    if (ctrl)
                    {
                        overlay.CopySelectedButton();
                        return true;
                    }
                    // Without Ctrl, the letter leaves the switch and reaches the final return
                    // false, so plain typing of C, X, V and similar keys still reaches the
                    // control.
                    break;

                case Keys.X:
                    if (ctrl)
                    {
                        overlay.CutSelectedButton();
                        return true;
                    }
                    break;

                case Keys.V:
                    if (ctrl)
                    {
                        overlay.PasteButton();
                        return true;
                    }
                    break;

                case Keys.Z:
                    if (ctrl)
                    {
                        overlay.Undo();
                        return true;
                    }
                    break;

                case Keys.Y:
                    if (ctrl)
                    {
                        overlay.Redo();
                        return true;
                    }
                    break;

                case Keys.D:
                    if (ctrl)
                    {
                        overlay.DuplicateButton();
                        return true;
                    }
                    break;

                case Keys.Left:
                    overlay.MoveSelectedButton(-step, 0);
                    return true;

                case Keys.Right:
                    overlay.MoveSelectedButton(step, 0);
                    return true;

                case Keys.Up:
                    overlay.MoveSelectedButton(0, -step);
                    return true;

                case Keys.Down:
                    overlay.MoveSelectedButton(0, step);
                    return true;
            }

            return false;
        }
    }
