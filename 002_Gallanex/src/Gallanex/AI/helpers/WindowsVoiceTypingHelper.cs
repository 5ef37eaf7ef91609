/*
 * Turns Windows voice typing on and off for one text control. To start, it focuses the control
 * and, after a short delay, simulates Win+H with user32 keybd_event. To stop, it simulates Escape
 * while the form's CancelButton is briefly cleared. Dictated text is checked on every TextChanged
 * and by a 300 ms polling timer; when it ends in a spoken phrase such as "send prompt", "clear
 * prompt" or "stop dictation", the phrase is cut off and, one tick later, a send or clear event is
 * raised or dictation stops. Three flags (active, start pending, command pending) tie these paths
 * together, and every timer is a WinForms timer, so all of this runs on the UI thread.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Data;
using System.Net.Mail;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Management;
using System.Reflection;
using System.Web;
using System.Text.RegularExpressions;
using DevExpress.XtraEditors;
using DevExpress.XtraRichEdit;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports;
using DevExpress.Data.Helpers;
using DevExpress.XtraTreeList;
using DevExpress.XtraGrid;
using Act.UI;
using Act.Framework;
using Gallanex.UI.Common;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;

namespace Gallanex.AI.helpers
{
    /// <summary>
    /// Holds two timers kept in fields and handlers on the controls it is given; Dispose stops
    /// those timers and removes the handlers.
    /// </summary>
    public sealed class WindowsVoiceTypingHelper : IDisposable
    {
        /// <summary>
        /// Injects a synthetic key press or release into system input, so it reaches whichever
        /// window is in the foreground, not just this control.
        /// </summary>
        [DllImport("user32.dll")]
        private static extern void keybd_event(byte bVk, byte bScan, uint dwFlags, UIntPtr dwExtraInfo);

        [DllImport("user32.dll")]
        private static extern bool SetForegroundWindow(IntPtr hWnd);

        /// <summary>
        /// Virtual-key codes for the left Windows key, H and Escape; KEYEVENTF_KEYUP marks a
        /// release, while a flags value of 0 marks a press.
        /// </summary>
        private const byte VK_LWIN = 0x5B;
        private const byte VK_H = 0x48;
        private const uint KEYEVENTF_KEYUP = 0x0002;
        private const byte VK_ESCAPE = 0x1B;

        /// <summary>
        /// Can be any Control; GetText and SetText go through a public EditValue property when the
        /// control has one, and use Text otherwise.
        /// </summary>
        private readonly Control _textControl;
        private readonly Control _dictateButton;
        private readonly Action _ensureTextBoxReady;
        /// <summary>
        /// Optional; when it returns true the current text is taken as placeholder and never
        /// scanned for spoken commands.
        /// </summary>
        private readonly Func<bool> _isPlaceholder;

        /// <summary>
        /// The command watch timer polls every 300 ms for the helper's whole lifetime, while the
        /// start timer exists only between Start and the moment the hotkey is sent.
        /// </summary>
        private Timer _commandWatchTimer;
        private Timer _startHotkeyTimer;

        /// <summary>
        /// True from the moment a command phrase is removed until its 150 ms timer fires, so
        /// polling and TextChanged do not handle the same command twice.
        /// </summary>
        private bool _processingVoiceCommandText;
        /// <summary>
        /// Start sets both this flag and _startHotkeyPending; the pending flag clears only when
        /// Win+H is actually sent, and Stop relies on that to decide whether Escape is needed.
        /// </summary>
        private bool _isVoiceTypingActive;
        private bool _startHotkeyPending;
        private bool _disposed;

        /// <summary>
        /// Raised on the UI thread after the spoken send or clear phrase has already been removed
        /// from the text.
        /// </summary>
        public event EventHandler SendPromptRequested;
        public event EventHandler ClearPromptRequested;

        /// <summary>
        /// Only the two controls are required; either delegate may be null. Polling for commands
        /// starts at construction, before dictation is ever started.
        /// </summary>
        public WindowsVoiceTypingHelper(
            Control textControl,
            Control dictateButton,
            Action ensureTextBoxReady,
            Func<bool> isPlaceholder)
        {
            if (textControl == null)
                throw new ArgumentNullException("textControl");

            if (dictateButton == null)
                throw new ArgumentNullException("dictateButton");

            _textControl = textControl;
            _dictateButton = dictateButton;
            _ensureTextBoxReady = ensureTextBoxReady;
            _isPlaceholder = isPlaceholder;

            _dictateButton.Click += DictateButton_Click;
            _textControl.TextChanged += TextControl_TextChanged;

            StartCommandWatchTimer();
            UpdateDictateButtonState();
        }

        private void DictateButton_Click(object sender, EventArgs e)
        {
            Toggle();
        }

        /// <summary>
        /// A pending start counts as active, so a second click during the 150 ms delay cancels the
        /// start instead of queuing another one.
        /// </summary>
        public void Toggle()
        {
            if (_disposed)
                return;

            if (_isVoiceTypingActive || _startHotkeyPending)
            {
                Stop();
            }
            else
            {
                Start();
            }
        }

        public void Start()
        {
            if (_disposed)
                return;

            // Calls made while already active or pending are ignored, so a second hotkey is never
            // scheduled on top of the first.
            if (_isVoiceTypingActive || _startHotkeyPending)
                return;

            // Both flags are set before the delay, so the button Tag and Toggle reflect the start
            // at once.
            _isVoiceTypingActive = true;
            _startHotkeyPending = true;

            UpdateDictateButtonState();

            if (_ensureTextBoxReady != null)
            {
                _ensureTextBoxReady();
            }

            Form currentForm = _textControl.FindForm();

            if (currentForm != null)
            {
                // Brings the form to the front so that the simulated Win+H and the text dictated
                // afterwards go to this window and not to another one.
                SetForegroundWindow(currentForm.Handle);
            }

            FocusTextControl();
            MoveCaretToEnd();

            StopStartHotkeyTimer();

            // The 150 ms wait lets focus and caret placement settle before the hotkey is sent; if
            // Stop or Dispose runs during the wait, the tick returns without sending Win+H.
            _startHotkeyTimer = new Timer();
            _startHotkeyTimer.Interval = 150;
            _startHotkeyTimer.Tick += delegate
            {
                StopStartHotkeyTimer();

                if (_disposed)
                    return;

                if (!_isVoiceTypingActive)
                    return;

                // From this point voice typing is considered open, so a later Stop has to send
                // Escape to close it.
                _startHotkeyPending = false;
                SendWindowsVoiceTypingHotkey();
            };

            _startHotkeyTimer.Start();
        }

        public void Stop()
        {
            if (_disposed)
                return;

            bool wasStarting = _startHotkeyPending;
            bool wasActive = _isVoiceTypingActive;

            _isVoiceTypingActive = false;
            _startHotkeyPending = false;

            StopStartHotkeyTimer();
            UpdateDictateButtonState();

            // If the Windows hotkey was not sent yet, there is nothing to close.
            // Sending ESC would cancel/close the active form.
            if (wasStarting)
                return;

            // Neither flag was set, so voice typing was never opened and no key is sent.
            if (!wasActive)
                return;

            SendEscapeKeyWithoutTriggeringFormCancel();
        }

        /// <summary>
        /// Captures the form and its current CancelButton in locals so the restore timer can put
        /// them back. If anything throws before that timer starts, the catch block restores the
        /// button right away instead.
        /// </summary>
        private void SendEscapeKeyWithoutTriggeringFormCancel()
        {
            Form parentForm = null;
            IButtonControl originalCancelButton = null;

            try
            {
                if (_textControl != null && !_textControl.IsDisposed)
                {
                    parentForm = _textControl.FindForm();
                }

                if (parentForm != null && !parentForm.IsDisposed)
                {
                    originalCancelButton = parentForm.CancelButton;

                    // Temporarily remove the form-level Cancel behavior,
                    // so the ESC sent to voice typing does not close the form.
                    parentForm.CancelButton = null;
                }

                SendEscapeKey();

                // Restore the form cancel button after the Windows Voice Typing buffer has time to react.
                Timer restoreTimer = new Timer();
                restoreTimer.Interval = 250;
                restoreTimer.Tick += delegate
                {
                    restoreTimer.Stop();
                    restoreTimer.Dispose();

                    try
                    {
                        // The button is restored only if one was set; a form that had no
                        // CancelButton is left with null, which is how it started.
                        if (parentForm != null && !parentForm.IsDisposed && originalCancelButton != null)
                        {
                            parentForm.CancelButton = originalCancelButton;
                        }
                    }
                    catch
                    {
                    }
                };

                restoreTimer.Start();
            }
            catch
            {
                try
                {
                    if (parentForm != null && !parentForm.IsDisposed)
                    {
                        parentForm.CancelButton = originalCancelButton;
                    }
                }
                catch
                {
                }
            }
        }

        private void TextControl_TextChanged(object sender, EventArgs e)
        {
            CheckForTypedVoiceCommand();
        }

        private void StartCommandWatchTimer()
        {
            if (_commandWatchTimer != null)
            {
                _commandWatchTimer.Stop();
                _commandWatchTimer.Tick -= CommandWatchTimer_Tick;
                _commandWatchTimer.Dispose();
                _commandWatchTimer = null;
            }

            _commandWatchTimer = new Timer();
            _commandWatchTimer.Interval = 300;
            _commandWatchTimer.Tick += CommandWatchTimer_Tick;
            _commandWatchTimer.Start();
        }

        /// <summary>
        /// Polling runs alongside TextChanged, so a spoken command is still found within about 300
        /// ms even when no TextChanged event arrives.
        /// </summary>
        private void CommandWatchTimer_Tick(object sender, EventArgs e)
        {
            if (_disposed)
                return;

            if (_processingVoiceCommandText)
                return;

            // The check sets and clears the flag itself while a command is pending.
            CheckForTypedVoiceCommand();
        }

        /// <summary>
        /// Example: the text "fix the header send prompt." matches the send pattern, is rewritten
        /// to "fix the header" with the caret at the end, and 150 ms later SendPromptRequested is
        /// raised.
        /// </summary>
        private void CheckForTypedVoiceCommand()
        {
            if (_disposed)
                return;

            if (_processingVoiceCommandText)
                return;

            if (_isPlaceholder != null && _isPlaceholder())
                return;

            string currentText = GetText();
            string command = GetEndingVoiceCommand(currentText);

            if (string.IsNullOrEmpty(command))
                return;

            // The flag is set before SetText because writing the text can raise TextChanged, which
            // calls back into this method; while the flag is set, that nested call returns at
            // once.
            _processingVoiceCommandText = true;

            try
            {
                string cleanedText = RemoveEndingVoiceCommand(currentText);
                SetText(cleanedText);
                MoveCaretToEnd();

                // The command runs on a later tick, once the cleaned text is in place; the flag is
                // cleared first, so text changed by the command's handler, such as a cleared
                // prompt, is scanned again as normal.
                Timer commandTimer = new Timer();
                commandTimer.Interval = 150;
                commandTimer.Tick += delegate
                {
                    commandTimer.Stop();
                    commandTimer.Dispose();

                    _processingVoiceCommandText = false;
                    ProcessTypedVoiceCommand(command);
                };

                commandTimer.Start();
            }
            catch
            {
                // If rewriting the text fails, the command is dropped and the flag is cleared, so
                // later checks are not blocked.
                _processingVoiceCommandText = false;
            }
        }

        /// <summary>
        /// Uses EditValue when the control has a public, readable EditValue whose value is
        /// non-null, converting it with Convert.ToString. Otherwise, or if reflection throws, it
        /// falls back to Text. The result is never null.
        /// </summary>
        private string GetText()
        {
            if (_textControl == null)
                return string.Empty;

            try
            {
                PropertyInfo editValueProperty =
                    _textControl.GetType()
                                .GetProperty("EditValue", BindingFlags.Instance | BindingFlags.Public);

                if (editValueProperty != null && editValueProperty.CanRead)
                {
                    object editValue = editValueProperty.GetValue(_textControl, null);

                    if (editValue != null)
                        return Convert.ToString(editValue) ?? string.Empty;
                }
            }
            catch
            {
            }

            return _textControl.Text ?? string.Empty;
        }

        /// <summary>
        /// Null becomes an empty string; the text is written through EditValue when that property
        /// is writable, and through Text otherwise or if reflection throws.
        /// </summary>
        private void SetText(string text)
        {
            if (text == null)
                text = string.Empty;

            if (_textControl == null)
                return;

            try
            {
                PropertyInfo editValueProperty =
                    _textControl.GetType()
                                .GetProperty("EditValue", BindingFlags.Instance | BindingFlags.Public);

                if (editValueProperty != null && editValueProperty.CanWrite)
                {
                    editValueProperty.SetValue(_textControl, text, null);
                    return;
                }
            }
            catch
            {
            }

            _textControl.Text = text;
        }

        private void FocusTextControl()
        {
            if (_textControl == null || _textControl.IsDisposed)
                return;

            if (_textControl.CanSelect)
            {
                _textControl.Select();
            }

            _textControl.Focus();
        }

        /// <summary>
        /// A TextBoxBase uses its own TextLength; any other control gets best-effort calls through
        /// reflection to SelectionStart, SelectionLength and a parameterless MoveCaretToEnd, and
        /// each is skipped if the control lacks it.
        /// </summary>
        private void MoveCaretToEnd()
        {
            if (_textControl == null || _textControl.IsDisposed)
                return;

            string currentText = GetText();
            int endPosition = currentText.Length;

            TextBoxBase textBoxBase = _textControl as TextBoxBase;

            if (textBoxBase != null)
            {
                textBoxBase.SelectionStart = textBoxBase.TextLength;
                textBoxBase.SelectionLength = 0;
                return;
            }

            TrySetIntProperty(_textControl, "SelectionStart", endPosition);
            TrySetIntProperty(_textControl, "SelectionLength", 0);
            TryInvokeMethod(_textControl, "MoveCaretToEnd");
        }

        /// <summary>
        /// Sets the value only on a public, writable instance property whose type is exactly int; a
        /// missing property, any other type, or an exception is ignored.
        /// </summary>
        private static void TrySetIntProperty(object target, string propertyName, int value)
        {
            if (target == null)
                return;

            try
            {
                PropertyInfo property =
                    target.GetType()
                          .GetProperty(propertyName, BindingFlags.Instance | BindingFlags.Public);

                if (property == null)
                    return;

                if (!property.CanWrite)
                    return;

                if (property.PropertyType != typeof(int))
                    return;

                property.SetValue(target, value, null);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Calls a public, parameterless instance method found by name; if the method is missing or
        /// throws, nothing happens.
        /// </summary>
        private static void TryInvokeMethod(object target, string methodName)
        {
            if (target == null)
                return;

            try
            {
                MethodInfo method =
                    target.GetType()
                          .GetMethod(methodName, BindingFlags.Instance | BindingFlags.Public, null, Type.EmptyTypes, null);

                if (method == null)
                    return;

                method.Invoke(target, null);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Matching ignores case. The phrase must end the trimmed text, must follow whitespace or
        /// stand at the start, and may be followed by dots, exclamation marks or question marks;
        /// both "prompt" and "promtp" are accepted. "regenerate script" has its own entry because
        /// the "generate" inside it is not preceded by whitespace, so "resend prompt" likewise
        /// returns empty.
        /// </summary>
        private string GetEndingVoiceCommand(string text)
        {
            if (string.IsNullOrWhiteSpace(text))
                return string.Empty;

            text = text.Trim();

            if (Regex.IsMatch(
                    text,
                    @"(?i)(?:\s|^)(send\s+(prompt|promtp)|submit\s+(prompt|promtp)|run\s+(prompt|promtp)|update\s+(prompt|promtp)|generate\s+script|regenerate\s+script)\s*[\.\!\?]*$"))
            {
                return "send";
            }

            if (Regex.IsMatch(
                    text,
                    @"(?i)(?:\s|^)(clear\s+(prompt|promtp)|erase\s+(prompt|promtp)|reset\s+(prompt|promtp))\s*[\.\!\?]*$"))
            {
                return "clear";
            }

            if (Regex.IsMatch(
                    text,
                    @"(?i)(?:\s|^)(stop\s+dictation|stop\s+listening|cancel\s+dictation|close\s+dictation)\s*[\.\!\?]*$"))
            {
                return "stop";
            }

            return string.Empty;
        }

        /// <summary>
        /// Uses a single pattern that combines every phrase from the three detection patterns; a
        /// phrase that is detected there but missing here would stay in the text. It removes the
        /// phrase with its leading whitespace and trailing punctuation, and trims only the end of
        /// the result, so leading spaces remain.
        /// </summary>
        private string RemoveEndingVoiceCommand(string text)
        {
            if (string.IsNullOrWhiteSpace(text))
                return string.Empty;

            string cleanedText = Regex.Replace(
                text.TrimEnd(),
                @"(?i)(?:\s|^)(send\s+(prompt|promtp)|submit\s+(prompt|promtp)|run\s+(prompt|promtp)|update\s+(prompt|promtp)|generate\s+script|regenerate\s+script|clear\s+(prompt|promtp)|erase\s+(prompt|promtp)|reset\s+(prompt|promtp)|stop\s+dictation|stop\s+listening|cancel\s+dictation|close\s+dictation)\s*[\.\!\?]*$",
                string.Empty);

            return cleanedText.TrimEnd();
        }

        /// <summary>
        /// Any other string does nothing; "stop" calls Stop, which sends Escape only if Win+H had
        /// already been sent.
        /// </summary>
        private void ProcessTypedVoiceCommand(string command)
        {
            switch (command)
            {
                case "send":
                {
                    if (SendPromptRequested != null)
                    {
                        SendPromptRequested(this, EventArgs.Empty);
                    }

                    break;
                }
                case "clear":
                {
                    if (ClearPromptRequested != null)
                    {
                        ClearPromptRequested(this, EventArgs.Empty);
                    }

                    break;
                }
                case "stop":
                {
                    Stop();
                    break;
                }
            }
        }

        /// <summary>
        /// Presses Win, presses and releases H, then releases Win, so Win is still held while H
        /// goes down and the two keys arrive as the Win+H chord that opens Windows voice typing.
        /// </summary>
        private void SendWindowsVoiceTypingHotkey()
        {
            keybd_event(VK_LWIN, 0, 0, UIntPtr.Zero);
            keybd_event(VK_H, 0, 0, UIntPtr.Zero);
            keybd_event(VK_H, 0, KEYEVENTF_KEYUP, UIntPtr.Zero);
            keybd_event(VK_LWIN, 0, KEYEVENTF_KEYUP, UIntPtr.Zero);
        }

        private void SendEscapeKey()
        {
            keybd_event(VK_ESCAPE, 0, 0, UIntPtr.Zero);
            keybd_event(VK_ESCAPE, 0, KEYEVENTF_KEYUP, UIntPtr.Zero);
        }

        /// <summary>
        /// The field is set to null in finally, even if Stop or Dispose throws, so the next Start
        /// always creates a fresh timer.
        /// </summary>
        private void StopStartHotkeyTimer()
        {
            if (_startHotkeyTimer == null)
                return;

            try
            {
                _startHotkeyTimer.Stop();
                _startHotkeyTimer.Dispose();
            }
            catch
            {
            }
            finally
            {
                _startHotkeyTimer = null;
            }
        }

        private void UpdateDictateButtonState()
        {
            // _isVoiceTypingActive is already true while the start is pending, so the Tag reads
            // "DICTATING" right after the first click.
            if (_dictateButton == null || _dictateButton.IsDisposed)
                return;

            // Important:
            // Do not disable this button while dictating.
            // A disabled button cannot receive the second click needed to stop dictation.
            // Keep it enabled always, and use Tag / Cursor only as visual state.
            _dictateButton.Tag = _isVoiceTypingActive ? "DICTATING" : string.Empty;
            _dictateButton.Cursor = Cursors.Hand;
        }

        /// <summary>
        /// Can safely be called more than once. It stops the two timers held in fields and removes
        /// the two event handlers, but sends no Escape, so a voice typing session that is open
        /// stays open.
        /// </summary>
        public void Dispose()
        {
            if (_disposed)
                return;

            _disposed = true;

            StopStartHotkeyTimer();

            if (_commandWatchTimer != null)
            {
                try
                {
                    _commandWatchTimer.Stop();
                    _commandWatchTimer.Dispose();
                }
                catch
                {
                }
                finally
                {
                    _commandWatchTimer = null;
                }
            }

            if (_dictateButton != null)
            {
                _dictateButton.Click -= DictateButton_Click;
            }

            if (_textControl != null)
            {
                _textControl.TextChanged -= TextControl_TextChanged;
            }
        }
    }
}
