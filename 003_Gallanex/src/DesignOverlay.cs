/*
 * Builds a WinForms design surface laid over a snapshot of the host window, where the user places,
 * moves, resizes, copies and deletes ButtonAI controls in three areas: the free main canvas, a
 * strip docked at the top, and a strip near the bottom. Buttons are added to designButtons by the
 * constructor's template, by drag-and-drop, LoadButtonFromXml, paste, duplicate and undo/redo
 * rebuilds, and designButtons is what snapshots and SaveLayout read. The area a button sits in
 * sets its EventType. When a layout is rebuilt, the EventType in turn picks the parent panel. Undo
 * and redo hold whole-layout XML strings, and SaveLayout writes the final layout to xmlLayoutPath.
 * ExitDesigner and Dispose share two flags so that DesignerClosed is raised at most once.
 */
using Act.Framework;
using Act.UI;
using CustomAIControls;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Gallanex.AI.Common;
using static Gallanex.AI.Common.HelpersACTData;
using Gallanex.UI.Common;
using Gallanex.AI.UI;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Serialization;

public class DesignOverlay : Panel
{
    /// <summary>
    /// Host objects used when saving: the framework supplies the current user's record ID and
    /// database name.
    /// </summary>
    Act.Framework.ActFramework HostFramework;
    /// <summary>
    /// The application's layout designer manager supplies the current window layout name when
    /// loading and saving.
    /// </summary>
    Act.UI.ActApplication HostApplication;
    private enum DesignerZone { Main, Toolbar, Timed }
    public bool ImpactDesignMode = true;
    /// <summary>
    /// Image painted under the grid in OnPaintBackground, so the overlay looks like the window it
    /// covers.
    /// </summary>
    private Bitmap backgroundSnapshot;
    /// <summary>
    /// Template button handed in by the constructor. CancelDesigner disposes it, and StartPlacement
    /// re-parents it onto the overlay.
    /// </summary>
    private ButtonAI designButton;
    private Control hostPanel;
    private Point initialDropPoint;
    private DesignerDragController dragController = new DesignerDragController();
    private DesignerResizeController resizeController = new DesignerResizeController();
    private ButtonAI selectedButton;
    ACTTableName TableName;
    String Entityname;
    PreferencesAI PreferencesAI;
    /// <summary>
    /// Every button the designer tracks. Undo snapshots, SaveLayout and the redraw loop in
    /// SelectButton read this list, so a button left out of it is neither saved nor restored.
    /// </summary>
    List<ButtonAI> designButtons = new List<ButtonAI>();
    private const int GridSize = 10;
    /// <summary>
    /// Copy and cut store layout data, not a control, so a paste builds a fresh button even after
    /// the original is disposed.
    /// </summary>
    private ButtonLayoutInfo clipboardButton;
    string xmlLayoutPath;
    /// <summary>
    /// Each entry is a full XML snapshot from GetLayoutSnapshot. Undo and redo swap the current
    /// layout against the top entry.
    /// </summary>
    Stack<string> undoStack = new Stack<string>();
    Stack<string> redoStack = new Stack<string>();

    public DesignerToolbarForm Toolbar { get; set; }
    public event EventHandler DesignerClosed;
    public event EventHandler<ButtonAI> SelectedButtonChanged;

    private DesignerPanelDocked pnlToolbarZone;   // top docked panel
    private DesignerPanelDocked pnlTimedZone;     // bottom panel

    /// <summary>
    /// Last zone accepted by GetStableZone. It starts as Main and only changes when a drop leaves
    /// the padded edge of a strip.
    /// </summary>
    private DesignerZone _currentZone = DesignerZone.Main;
    /// <summary>
    /// Also used as the 20 px right-and-down offset for pasted and duplicated buttons, so the copy
    /// does not cover the original exactly.
    /// </summary>
    private const int ZoneLockPadding = 20; // how far past a panel the user must drag to leave it

    /// <summary>
    /// Set by ExitDesigner before it calls Dispose, so that Dispose does not raise DesignerClosed a
    /// second time.
    /// </summary>
    private bool _isClosingDesigner;
    /// <summary>
    /// Guards Dispose(bool) so the cleanup block runs once even if Dispose is called repeatedly.
    /// </summary>
    private bool _isDisposedCleaningUp;

    /// <summary>
    /// The dropped button, if any, is added and selected before the zones exist, so it starts as a
    /// direct child of the overlay on the main canvas.
    /// </summary>
    public DesignOverlay(ActApplication hostApplication, ActFramework hostFramework, ACTTableName tableName, string entityname, PreferencesAI preferencesAI, string xmlpayoutpath, Bitmap snapshot, ButtonAI droppedButton, Control parentPanel, Point dropPoint)
    {
        this.HostApplication = hostApplication;
        this.HostFramework = hostFramework;
        this.TableName = tableName;
        this.Entityname = entityname;
        this.PreferencesAI = preferencesAI;
        this.Name = "DesignOverlay";
        this.xmlLayoutPath = xmlpayoutpath;
        backgroundSnapshot = snapshot;
        designButton = droppedButton;
        hostPanel = parentPanel;
        initialDropPoint = dropPoint;
        // The overlay itself handles DragEnter and DragDrop only; DragOver highlighting is wired
        // on the two zone panels in InitializeZones.
        AllowDrop = true;
        DragEnter += Overlay_DragEnter;
        DragDrop += Overlay_DragDrop;

        if (designButton != null)
        {
            designButtons.Add(droppedButton);
            Controls.Add(droppedButton);
            SelectButton(droppedButton);
        }

        SetStyle(
            ControlStyles.UserPaint |
            ControlStyles.Selectable |
            ControlStyles.AllPaintingInWmPaint |
            ControlStyles.OptimizedDoubleBuffer, true);

        // Removing the handler before adding it keeps the handler subscribed once.
        KeyDown -= DesignOverlay_KeyDown;
        KeyDown += DesignOverlay_KeyDown;

        // TabStop together with the Selectable style lets the overlay take focus, which
        // HandleDesignerKey needs to receive keys.
        TabStop = true;
        Focus();
        UpdateStyles();

        // Create zone panels
        InitializeZones();

        BorderStyle = BorderStyle.None;

        // Reposition timed panel whenever the overlay is resized (e.g. screen change)
        Resize += (s, e) =>
        {
            // The timed strip is not docked, so this handler is what keeps it flush with the
            // bottom edge. For example, a 600 px tall overlay with a 50 px strip puts its Top at
            // 550.
            if (pnlTimedZone != null)
            {
                pnlTimedZone.Top = this.Height - pnlTimedZone.Height;
                pnlTimedZone.Width = this.Width;
            }
            if (pnlToolbarZone != null)
            {
                pnlToolbarZone.Width = this.Width;
            }
        };
    }

    /// <summary>
    /// Sends shortcut keys through HandleDesignerKey before WinForms processes them. Returning true
    /// marks the key as consumed.
    /// </summary>
    protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
    {
        if (HandleDesignerKey(keyData)) return true;

        return base.ProcessCmdKey(ref msg, keyData);
    }

    /// <summary>
    /// Builds the two strip panels. Their heights feed GetZone and GetDropZoneType, so changing 36
    /// or 50 also moves the zone boundaries used for drops.
    /// </summary>
    private void InitializeZones()
    {
        // --------------------------
        // TOP TOOLBAR ZONE
        // --------------------------
        pnlToolbarZone = new DesignerPanelDocked();
        pnlToolbarZone.Height = 36;   // This IS the toolbar
        pnlToolbarZone.Dock = DockStyle.Top;   // <-- DOCK the panel
        // Alpha 60 gives a translucent tint. HighlightZone switches between this value and alpha
        // 120 while dragging.
        pnlToolbarZone.BackColor = Color.FromArgb(60, 0, 120, 215);
        pnlToolbarZone.BorderStyle = BorderStyle.FixedSingle;


        // --------------------------
        // BOTTOM TIMED ZONE
        // --------------------------
        pnlTimedZone = new DesignerPanelDocked();
        pnlTimedZone.Height = 50;
        pnlTimedZone.Dock = DockStyle.None;              // Not docked — manually positioned
        // This first Top is computed from the overlay's height at construction time; the Resize
        // handler later sets it to Height minus the strip height.
        pnlTimedZone.Top = this.Height - 150;               // Position near bottom
        pnlTimedZone.Left = 0;
        pnlTimedZone.Width = this.Width;
        pnlTimedZone.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
        pnlTimedZone.BackColor = Color.FromArgb(60, 0, 180, 0);
        pnlTimedZone.BorderStyle = BorderStyle.FixedSingle;
        Controls.Add(pnlTimedZone);

        // Add zones on top of the overlay
        Controls.Add(pnlToolbarZone);

        // Enable drop on both zone panels.
        pnlToolbarZone.AllowDrop = true;
        pnlTimedZone.AllowDrop = true;

        // Both strips share the overlay's drag handlers, so a drop on a strip reaches
        // Overlay_DragDrop and is placed by the cursor's zone.
        pnlToolbarZone.DragEnter += Overlay_DragEnter;
        pnlToolbarZone.DragOver += Overlay_DragOver;
        pnlToolbarZone.DragDrop += Overlay_DragDrop;

        pnlTimedZone.DragEnter += Overlay_DragEnter;
        pnlTimedZone.DragOver += Overlay_DragOver;
        pnlTimedZone.DragDrop += Overlay_DragDrop;

        // Brought to front after being added, so the strips paint above any overlay-level buttons
        // added earlier.
        pnlToolbarZone.BringToFront();   // ensure panels stay above buttons
        pnlTimedZone.BringToFront();
    }

    /// <summary>
    /// Saves before exiting. ExitDesigner disposes the overlay, so the buttons must be read first.
    /// </summary>
    public void CloseDesigner()
    {
        SaveLayout();
        ExitDesigner();
    }

    /// <summary>
    /// Leaves without saving. Only the template button is disposed here; the rest go with the
    /// overlay.
    /// </summary>
    public void CancelDesigner()
    {
        if (designButton != null)
        {
            designButton.Dispose();
        }
        ExitDesigner();
    }

    /// <summary>
    /// Returning true for every key means arrow keys and others reach KeyDown instead of being used
    /// for focus navigation.
    /// </summary>
    protected override bool IsInputKey(Keys keyData)
    {
        // Tell WinForms we want to handle ALL keys
        return true;
    }

    /// <summary>
    /// Any new edit empties the redo stack, so redo only replays a chain of undos with no edits in
    /// between.
    /// </summary>
    private void SaveUndoState()
    {
        undoStack.Push(GetLayoutSnapshot());
        redoStack.Clear();
    }

    /// <summary>
    /// Rebuilds all buttons from a snapshot. Each button's EventType picks its parent: Toolbar goes
    /// into the top strip, Timed into the bottom strip, and anything else onto the overlay.
    /// </summary>
    private void RestoreLayout(string xml)
    {
        var serializer = new XmlSerializer(typeof(ButtonLayout));
        using (var reader = new StringReader(xml))
        {
            var layout = (ButtonLayout)serializer.Deserialize(reader);

            // Clears the selection first, so selectedButton never points at a button disposed in
            // the loop below.
            SelectButton(null);

            // Remove existing buttons
            foreach (var b in designButtons.ToList())
            {
                // Iterates over a copy (ToList) because the buttons are disposed while looping.
                // Note that Controls.Remove here acts on the overlay's own collection.
                Controls.Remove(b);
                b.Dispose();
            }
            designButtons.Clear();

            // Recreate from layout
            foreach (var info in layout.Buttons)
            {
                // Size and location are set again from the info after creation, so the saved
                // geometry always wins over what the created type does.
                var ctrl = CreateButtonFromLayout(info);
                ctrl.Location = new Point(info.Left, info.Top);
                ctrl.Size = new Size(info.Width, info.Height);

                EnableDragResize(ctrl);
                designButtons.Add(ctrl);
                // Toolbar and Timed buttons are placed at their saved coordinates inside the
                // strip, with no repacking.
                Control parent = info.EventType == Enumerators.AiDesignMode.Toolbar ? (Control)pnlToolbarZone
                    : info.EventType == Enumerators.AiDesignMode.Timed ? (Control)pnlTimedZone : this;
                parent.Controls.Add(ctrl);
            }
        }

        Invalidate();
    }

    public void Undo()
    {
        if (undoStack.Count == 0) return;

        // The current layout is pushed onto the opposite stack before the pop, so Undo followed by
        // Redo returns to the same layout.
        redoStack.Push(GetLayoutSnapshot());
        var xml = undoStack.Pop();

        RestoreLayout(xml);
    }

    public void Redo()
    {
        if (redoStack.Count == 0) return;

        undoStack.Push(GetLayoutSnapshot());
        var xml = redoStack.Pop();

        RestoreLayout(xml);
    }

    /// <summary>
    /// Serializes every tracked button through CreateLayoutInfoFromButton into one ButtonLayout XML
    /// string. RestoreLayout reads this format back.
    /// </summary>
    private string GetLayoutSnapshot()
    {
        var layout = new ButtonLayout();

        foreach (var b in designButtons)
        {
            layout.Buttons.Add(b.CreateLayoutInfoFromButton());
        }

        var serializer = new XmlSerializer(typeof(ButtonLayout));
        using (var sw = new StringWriter())
        {
            serializer.Serialize(sw, layout);
            return sw.ToString();
        }
    }

    /// <summary>
    /// Fallback path for keys: when HandleDesignerKey accepts one, SuppressKeyPress also stops the
    /// matching KeyPress.
    /// </summary>
    private void DesignOverlay_KeyDown(object sender, KeyEventArgs e)
    {
        if (HandleDesignerKey(e.KeyData))
        {
            e.Handled = true;
            e.SuppressKeyPress = true;
        }
    }

    private bool HandleDesignerKey(Keys keyData)
    {
        // Splits the key from its modifiers. For example, Ctrl+Shift+Z gives keyCode Z with ctrl
        // and shift both true.
        Keys keyCode = keyData & Keys.KeyCode;
        bool ctrl = (keyData & Keys.Control) == Keys.Control;
        bool shift = (keyData & Keys.Shift) == Keys.Shift;

        // Ctrl+Shift+Z = Redo
        if (ctrl && shift && keyCode == Keys.Z)
        {
            // This check must come before the plain Ctrl+Z test below, which ignores Shift and
            // would otherwise undo instead of redo.
            Redo();
            return true;
        }

        // Ctrl+Z = Undo
        if (ctrl && keyCode == Keys.Z)
        {
            Undo();
            return true;
        }

        // Ctrl+Y = Redo
        if (ctrl && keyCode == Keys.Y)
        {
            Redo();
            return true;
        }

        // Everything else requires a selected button
        if (selectedButton == null)
            return false;

        // Arrow keys (nudge)
        switch (keyCode)
        {
            // Arrow keys move by 1 px without snapping; MoveSelectedButton adds an undo entry only
            // when the position actually changes.
            case Keys.Left: MoveSelectedButton(-1, 0); return true;
            case Keys.Right: MoveSelectedButton(1, 0); return true;
            case Keys.Up: MoveSelectedButton(0, -1); return true;
            case Keys.Down: MoveSelectedButton(0, 1); return true;

            // The undo state is saved before the confirmation dialog, so answering No still leaves
            // an entry that restores the same layout.
            case Keys.Delete:
                SaveUndoState();
                RemoveSelectedButton();
                return true;

            // The "when ctrl" guards let plain C, X and V fall through and return false, so they
            // reach normal key handling.
            case Keys.C when ctrl:
                clipboardButton = selectedButton.CreateLayoutInfoFromButton();
                return true;

            case Keys.X when ctrl:
                clipboardButton = selectedButton.CreateLayoutInfoFromButton();
                SaveUndoState();
                RemoveSelectedButton();
                return true;

            // Returns true even with an empty clipboard, so Ctrl+V is always consumed while a
            // button is selected.
            case Keys.V when ctrl:
                if (clipboardButton == null) return true;
                SaveUndoState();
                var pasted = CreateButtonFromLayout(clipboardButton);
                pasted.Location = new Point(
                    selectedButton.Left + ZoneLockPadding,
                    selectedButton.Top + ZoneLockPadding);
                EnableDragResize(pasted);
                designButtons.Add(pasted);

                // The copy goes into the selected button's container, so pasting from a strip
                // keeps it in that strip, offset 20 px right and down.
                var ctrlParent = selectedButton.Parent ?? this;
                ctrlParent.Controls.Add(pasted);
                SelectButton(pasted);
                return true;
        }
        return false;
    }

    /// <summary>
    /// Asks for confirmation, with wording that follows the EventType, then drops the button from
    /// designButtons, disposes it, and reports a null selection through SelectedButtonChanged.
    /// </summary>
    public void RemoveSelectedButton()
    {
        if (selectedButton == null) return;

        string msg = "Are you sure you want to remove this?";

        if (selectedButton.EventType == Enumerators.AiDesignMode.Button)
        {
            msg = "Are you sure you want to remove button \n\n" +
                                  "named '" + selectedButton.ButtonName + "'?";


        }
        else if (selectedButton.EventType == Enumerators.AiDesignMode.Toolbar)
        {
            msg = "Are you sure you want to remove toolbar \n\n" +
                                  "named '" + selectedButton.EventName + "'?";


        }
        else if (selectedButton.EventType == Enumerators.AiDesignMode.Timed)
        {
            msg = "Are you sure you want to remove event \n\n" +
                                  "named '" + selectedButton.EventName + "'?";


        }


        // Any answer other than Yes leaves the button and the selection unchanged.
        DialogResult result = MessageBox.Show(
            msg,
            "Impact AI Studio",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question);

        if (result != DialogResult.Yes)
            return;

        designButtons.Remove(selectedButton);
        Controls.Remove(selectedButton);
        selectedButton.Dispose();
        selectedButton = null;
        SelectedButtonChanged?.Invoke(this, null);
        Invalidate();
    }

    /// <summary>
    /// Clamps the move to the parent's client area. For example, with a 400 px wide parent and a
    /// 100 px button, maxLeft is 300. A button at Left 300 moved right by 1 gets 301, which is
    /// clamped back to 300; since nothing changed, the method returns without an undo entry.
    /// </summary>
    public void MoveSelectedButton(int dx, int dy)
    {
        if (selectedButton == null) return;
        var parent = selectedButton.Parent ?? this;

        int newLeft = selectedButton.Left + dx;
        int newTop = selectedButton.Top + dy;

        // Bounds check
        int maxLeft = parent.ClientSize.Width - selectedButton.Width;
        // If the button is larger than the parent, max is negative, and the Math.Max(0, …) below
        // pins the position to 0.
        int maxTop = parent.ClientSize.Height - selectedButton.Height;

        newLeft = Math.Max(0, Math.Min(newLeft, maxLeft));
        newTop = Math.Max(0, Math.Min(newTop, maxTop));

        if (newLeft == selectedButton.Left && newTop == selectedButton.Top)
            return;

        SaveUndoState();
        selectedButton.Location = new Point(newLeft, newTop);
        selectedButton.Invalidate();
        parent.Invalidate();
        Invalidate();
    }

    /// <summary>
    /// Rounds to the nearest multiple of GridSize (10). Math.Round defaults to round-half-to-even,
    /// so 14 gives 10, 15 gives 20, and 25 gives 20. Holding Alt returns the value unchanged.
    /// </summary>
    private int Snap(int value)
    {
        // Holding ALT bypasses snapping
        if ((ModifierKeys & Keys.Alt) == Keys.Alt)
            return value; // free placement

        // Normal snapping using round
        return (int)(Math.Round(value / (double)GridSize) * GridSize);
    }

    /// <summary>
    /// ButtonHelpers.CloneButton builds the copy. It is always added to the overlay itself,
    /// whatever the original's container is.
    /// </summary>
    public void DuplicateButton()
    {
        if (selectedButton == null) return;
        SaveUndoState();
        var btn = ButtonHelpers.CloneButton(selectedButton);
        btn.Left = selectedButton.Left + ZoneLockPadding;
        btn.Top = selectedButton.Top + ZoneLockPadding;
        EnableDragResize(btn);
        designButtons.Add(btn);
        Controls.Add(btn);
        SelectButton(btn);
    }

    public void CopySelectedButton()
    {
        if (selectedButton == null) return;
        // Copy only stores layout data; the selection and the layout are untouched, and no undo
        // entry is made.
        clipboardButton = selectedButton.CreateLayoutInfoFromButton();
    }

    public void CutSelectedButton()
    {
        // Stores the layout data first, so the clipboard is filled even if the user cancels the
        // removal dialog.
        if (selectedButton == null) return;
        clipboardButton = selectedButton.CreateLayoutInfoFromButton();
        SaveUndoState();
        RemoveSelectedButton();
    }

    public void PasteButton()
    {
        // With nothing on the clipboard, this returns before touching the undo stack.
        if (clipboardButton == null) return;
        SaveUndoState();
        var ctrl = CreateButtonFromLayout(clipboardButton);
        // With no selection, the paste lands at (50,50) on the overlay; otherwise it goes 20 px
        // right and down from the selection, in the selection's container.
        ctrl.Left = (selectedButton != null ? selectedButton.Left + ZoneLockPadding : 50);
        ctrl.Top = (selectedButton != null ? selectedButton.Top + ZoneLockPadding : 50);
        EnableDragResize(ctrl);
        designButtons.Add(ctrl);
        (selectedButton?.Parent ?? this).Controls.Add(ctrl);
        SelectButton(ctrl);
    }

    /// <summary>
    /// Single point for changing the selection: it clears the old IsSelected flag, sets the new
    /// one, redraws every tracked button, pulls focus to the overlay for key handling, and raises
    /// SelectedButtonChanged. Passing null clears the selection.
    /// </summary>
    private void SelectButton(ButtonAI btn)
    {
        // Reselecting the same button only restores focus and does not raise
        // SelectedButtonChanged.
        if (selectedButton == btn)
        {
            // Still ensure this control has focus if it can
            if (CanFocus) Focus();
            return;
        }

        // Clear previous
        if (selectedButton != null)
        {
            selectedButton.IsSelected = false;
            selectedButton.Invalidate();
        }

        // Set new
        selectedButton = btn;

        if (selectedButton != null) // might be null when clearing selection
        {
            selectedButton.IsSelected = true;
            selectedButton.Invalidate();
        }

        // Redraw all buttons (so non-selected ones "reset")
        foreach (var b in designButtons)
            b.Invalidate();

        // Make sure the overlay can receive key events
        if (CanFocus)
        {
            Focus();
        }

        // Listeners receive null when the selection is cleared.
        SelectedButtonChanged?.Invoke(this, selectedButton);
    }

    protected override void OnPaintBackground(PaintEventArgs e)
    {
        // The snapshot is drawn 2 px up and to the left of the overlay's origin.
        if (backgroundSnapshot != null)
            e.Graphics.DrawImage(backgroundSnapshot, -2, -2);

        using (var gridPen = new Pen(Color.FromArgb(120, 220, 220, 220)))
        {
            // Lines every GridSize pixels, matching the step that Snap rounds to.
            for (int x = 0; x < Width; x += GridSize)
                e.Graphics.DrawLine(gridPen, x, 0, x, Height);
            for (int y = 0; y < Height; y += GridSize)
                e.Graphics.DrawLine(gridPen, 0, y, Width, y);
        }
    }

    /// <summary>
    /// Takes the template button off whatever parent it had, puts it back at the drop point, and
    /// gives it the light paint style and a top-centred image before adding it to the overlay on
    /// top.
    /// </summary>
    public void StartPlacement()
    {
        if (designButton == null) return;

        // Remove the template button from the UI
        if (designButton.Parent != null)
            designButton.Parent.Controls.Remove(designButton);

        // Reset position
        designButton.Location = initialDropPoint;

        // Convert template into a shadow DesignerButton
        designButton.PaintStyle = PaintStyles.Light;
        designButton.ImageOptions.Location = ImageLocation.TopCenter;

        // Hooks mouse handling here because the constructor adds the template without calling
        // EnableDragResize.
        EnableDragResize(designButton);

        // Add to the overlay
        Controls.Add(designButton);
        designButton.BringToFront();
    }

    /// <summary>
    /// Attaches a MouseDown handler that selects the button, then starts either a resize or a drag
    /// through the shared controllers. Each call adds another handler.
    /// </summary>
    private void EnableDragResize(ButtonAI ctrl)
    {
        ctrl.MouseDown += (s, e) =>
        {
            // A button whose Capabilities forbid selection ignores the mouse completely, including
            // for drag and resize.
            if (!ctrl.Capabilities.CanSelect)
                return;

            // Any mouse button selects; only the left button goes on to resize or drag.
            SelectButton(ctrl);

            if (e.Button == MouseButtons.Left)
            {
                // Resize first
                if (ctrl.Capabilities.CanResize)
                {
                    // A hit on a resize handle takes priority and returns early, so a press on a
                    // handle never also starts a drag.
                    var handle = ctrl.GetResizeHandle(e.Location);
                    if (handle != Enumerators.ResizeHandle.None)
                    {
                        resizeController.BeginResize(ctrl, handle);
                        return;
                    }
                }

                // Then drag
                if (ctrl.Capabilities.CanDrag)
                {
                    // Passes the overlay to the drag controller along with the button.
                    dragController.BeginDrag(ctrl, this);
                }
            }
        };
    }

    private void BtnClose_Click(object sender, EventArgs e)
    {
        // Same order as CloseDesigner: save first, then exit and dispose.
        SaveLayout();
        ExitDesigner();
    }

    private void BtnCancel_Click(object sender, EventArgs e)
    {
        // Disposes designButton without the null check that CancelDesigner makes.
        designButton.Dispose();
        ExitDesigner();
    }

    /// <summary>
    /// Finds the platform control that is highest on screen, breaking ties by leftmost, and returns
    /// its position in overlay coordinates. For example, candidates at (40,100), (10,100) and
    /// (200,80) give (200,80); without the third one, (10,100) would win. It returns Point.Empty
    /// when there is no container or no candidate.
    /// </summary>
    public Point GetGridOrigin()
    {
        // hostPanel is searched first; the overlay's own parent is used only when no host panel
        // was given.
        Control container = hostPanel;
        if (container == null)
            container = this.Parent;

        if (container == null)
            return Point.Empty;

        bool found = false;
        Point origin = Point.Empty;

        // Walks the whole control tree below the container, depth-first.
        foreach (Control c in GetAllChildControls(container))
        {
            if (!IsGridOriginCandidate(c))
                continue;

            // Control location relative to STUDIO OVERLAY
            Point pWindow = this.PointToClient(c.PointToScreen(Point.Empty));

            // "As close to top as possible"
            if (!found ||
                pWindow.Y < origin.Y ||
                (pWindow.Y == origin.Y && pWindow.X < origin.X))
            {
                origin = pWindow;
                found = true;
            }
        }

        // The found flag separates a real origin at (0,0) from having found nothing, although both
        // return Point.Empty.
        return found ? origin : Point.Empty;
    }

    /// <summary>
    /// Lazy depth-first walk: each child is yielded before its own descendants, recursing through
    /// every level.
    /// </summary>
    private IEnumerable<Control> GetAllChildControls(Control parent)
    {
        foreach (Control child in parent.Controls)
        {
            yield return child;

            foreach (Control grandChild in GetAllChildControls(child))
                yield return grandChild;
        }
    }

    private bool IsGridOriginCandidate(Control c)
    {
        // Filters out invisible or zero-sized controls and the designer's own controls: overlays,
        // zone panels and ButtonAI.
        if (c == null) return false;
        if (!c.Visible) return false;
        if (c.Width <= 0 || c.Height <= 0) return false;
        if (c == this) return false;                         // skip overlay
        if (c is DesignOverlay) return false;                // skip nested overlay
        if (c is DesignerPanelDocked) return false;          // skip zone panels
        if (c is ButtonAI) return false;                     // skip designer buttons

        // The test uses the full type name: only types in the Act namespace count, and any with
        // "Label" in their name are excluded.
        var t = c.GetType();
        string full = t.FullName ?? "";

        // Only platform controls
        if (!full.StartsWith("Act.", StringComparison.OrdinalIgnoreCase))
            return false;

        // Exclude Labels or Label-like controls
        if (full.IndexOf("Label", StringComparison.OrdinalIgnoreCase) >= 0)
            return false;

        return true;
    }

    public void LoadButtonFromXml()
    {
        // A missing file is not an error; the overlay just stays empty.
        if (!System.IO.File.Exists(xmlLayoutPath))
            return;


        XmlSerializer serializer = new XmlSerializer(typeof(ButtonLayout));
        // FileShare.ReadWrite lets the file be opened while another handle has it open for
        // writing.
        using (FileStream fs = new FileStream(xmlLayoutPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
        {
            ButtonLayout layout = (ButtonLayout)serializer.Deserialize(fs);

            // Separate running x positions pack toolbar and timed buttons left to right in load
            // order, 5 px apart.
            int xToolbar = 5;
            int xTimer = 5;

            var LayoutName = HostApplication.UILayoutDesignerManager.GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.Window).layoutName;

            // Important: restore draw order by ZIndex
            foreach (var info in layout.Buttons.OrderByDescending(b => b.ZIndex))
            {
                // Entries whose EventType gives no button type are skipped, so they disappear from
                // the next save.
                ButtonAI btn = ButtonHelpers.CreateButtonFromType(info.EventType);
                if (btn == null)
                    continue;

                btn.EventType = info.EventType;
                btn.EventName = info.EventName;
                btn.ButtonName = info.ButtonName;
                btn.LayoutName = info.LayoutName;
                btn.ACTField = info.ACTField;
                btn.EntityType = info.EntityType;
                btn.TableName = info.TableName;
                btn.TriggerFieldName = info.TriggerFieldName;
                btn.UserID = info.UserID;
                btn.DatabaseName = info.DatabaseName;
                btn.OnNavigate = info.OnNavigate;
                btn.IsActive = info.IsActive;
                btn.IsRunStartup = info.IsRunStartup;
                btn.IsRunShutdown = info.IsRunShutdown;
                btn.IsActiveFieldChanged = info.IsActiveFieldChanged;
                btn.IsActiveFormClose = info.IsActiveFormClose;
                btn.IsActiveFormOpen = info.IsActiveFormOpen;
                // Schedule fields are reset on load whatever the file holds.
                btn.IsRunSchedule = false;
                btn.IsRunScheduleFileName = "";
                btn.OrderID = info.OrderID;
                btn.OriginalPrompt = info.OriginalPrompt;
                btn.ACTCodeSnippet = info.ACTCodeSnippet;
                btn.FormulaText = info.FormulaText;
                btn.FunctionText = info.FunctionText;
                btn.ResultsFieldText = info.ResultsFieldText;
                btn.OverrideFieldText = info.OverrideFieldText;
                btn.RuleCondition = info.RuleCondition;
                btn.RuleAction = info.RuleAction;
                btn.ImageOptions.Image = info.ButtonImage;
                // Only main-canvas buttons get the saved Left and Top below; strip buttons are
                // repacked.
                btn.Size = new Size(info.Width, info.Height);
                if (btn.EventType == Enumerators.AiDesignMode.Button)
                    btn.Text = info.ButtonName;
                else
                    btn.Text = info.EventName;

                // Add to this overlay
                designButtons.Add(btn);

                // Re-enable drag/resize in design mode
                EnableDragResize(btn);

                // Defaults:
                Control parent = this;

                // TOOLBAR BUTTONS → always attach to pnlToolbarZone
                if (btn.EventType == Enumerators.AiDesignMode.Toolbar)
                {
                    parent = pnlToolbarZone;

                    // Position sequentially based on CURRENT toolbar contents
                    btn.Location = new Point(xToolbar, 2);
                    // For example, widths 80 and 60 put the first toolbar button at x 5 and the
                    // second at x 90.
                    xToolbar += btn.Width + 5;
                }
                // BOTTOM TIMED BUTTONS → attach to pnlTimedZone
                else if (btn.EventType == Enumerators.AiDesignMode.Timed)
                {
                    parent = pnlTimedZone;

                    // Position sequentially based on CURRENT timed zone contents
                    btn.Location = new Point(xTimer, 2);
                    xTimer += btn.Width + 5;
                }
                // MAIN CANVAS BUTTONS → free-position normally
                else
                {
                    // Main-canvas buttons keep their saved Left and Top unchanged.
                    parent = this;
                    btn.Location = new Point(info.Left, info.Top);
                }

                // Add & raise in ZIndex order
                parent.Controls.Add(btn);
                // Entries come in descending ZIndex order, and each is brought to the front, so
                // the lowest saved child index ends up frontmost. This matches GetChildIndex,
                // where index 0 is in front.
                btn.BringToFront();
                btn.Focus();
            }
        }
        Invalidate();
    }

    private void SaveLayout()
    {
        // Builds a fresh ButtonLayout from designButtons and overwrites the file. Buttons not in
        // designButtons are not written.
        ButtonLayout layout = new ButtonLayout();

        foreach (ButtonAI btn in designButtons)
        {
            ButtonLayoutInfo info = new ButtonLayoutInfo();

            info.EventType = btn.EventType;
            info.EventName = btn.EventName;
            info.ButtonName = btn.ButtonName;
            // Layout name, user ID and database name come from the host at save time, not from the
            // button.
            info.LayoutName = HostApplication.UILayoutDesignerManager.GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.Window).layoutName;
            info.ACTField = btn.ACTField;
            info.EntityType = btn.EntityType;
            info.TableName = btn.TableName;
            info.TriggerFieldName = btn.TriggerFieldName;
            // Every saved entry gets the ID of the current user's own contact record.
            info.UserID = HostFramework.Contacts.GetMyRecord().ID;
            info.DatabaseName = HostFramework.CurrentDatabase;
            info.OnNavigate = btn.IsActive;
            info.IsActive = btn.IsActive;
            info.IsRunStartup = btn.IsRunStartup;
            info.IsRunShutdown = btn.IsRunShutdown;
            info.IsActiveFieldChanged = btn.IsActiveFieldChanged;
            info.IsActiveFormClose = btn.IsActiveFormClose;
            info.IsActiveFormOpen = btn.IsActiveFormOpen;
            info.IsRunSchedule = false;
            info.IsRunScheduleFileName = "";
            info.OrderID = btn.OrderID;
            info.OriginalPrompt = btn.OriginalPrompt;
            info.ACTCodeSnippet = btn.ACTCodeSnippet;
            info.FormulaText = btn.FormulaText;
            info.FunctionText = btn.FunctionText;
            info.ResultsFieldText = btn.ResultsFieldText;
            info.OverrideFieldText = btn.OverrideFieldText;
            info.RuleCondition = btn.RuleCondition;
            info.RuleAction = btn.RuleAction;
            // Left and Top are relative to the button's current parent, so strip buttons store
            // strip coordinates.
            info.Left = btn.Left;
            info.Top = btn.Top;
            info.Width = btn.Width;
            info.Height = btn.Height;

            // SAVE Z-ORDER
            if (btn.Parent != null)
                info.ZIndex = btn.Parent.Controls.GetChildIndex(btn);
            else
                info.ZIndex = 0;
            // Each entry also carries a preview image from ButtonHelpers.CreatePreviewImage,
            // passed through ResizeImage with 200, and an Edit_Date stamp.
            info.PreviewImage = ButtonHelpers.ResizeImage(ButtonHelpers.CreatePreviewImage(btn), 200);
            info.ButtonImage = btn.ImageOptions.Image;
            info.Edit_Date = DateTime.Now;

            layout.Buttons.Add(info);
        }

        XmlSerializer serializer = new XmlSerializer(typeof(ButtonLayout));
        // FileMode.Create truncates an existing file or creates a new one.
        using (FileStream fs = new FileStream(xmlLayoutPath, FileMode.Create))
        {
            serializer.Serialize(fs, layout);
        }
    }

    private void ExitDesigner()
    {
        // The flag makes repeated calls do nothing after the first.
        if (_isClosingDesigner)
            return;

        // Set before Dispose runs, so the Dispose override sees a regular close and does not raise
        // DesignerClosed again.
        _isClosingDesigner = true;

        if (Parent != null)
            Parent.Controls.Remove(this);

        // Listeners run while the overlay is detached but not yet disposed.
        DesignerClosed?.Invoke(this, EventArgs.Empty);
        Dispose();
    }

    protected override void Dispose(bool disposing)
    {
        // Cleanup runs only for an explicit Dispose, not from a finalizer, and only once.
        if (disposing && !_isDisposedCleaningUp)
        {
            _isDisposedCleaningUp = true;

            // Covers disposal without ExitDesigner, such as a host disposing the overlay directly:
            // DesignerClosed is still raised once.
            if (!_isClosingDesigner)
            {
                _isClosingDesigner = true;

                // Raise DesignerClosed once when disposed without a regular close.
                try
                {
                    DesignerClosed?.Invoke(this, EventArgs.Empty);
                }
                catch
                {
                    // Best-effort cleanup.
                }
            }

            // Each cleanup step has its own try/catch, so a failure in one does not skip the later
            // steps or base.Dispose.
            try
            {
                if (Parent != null)
                {
                    Parent.Controls.Remove(this);
                }
            }
            catch
            {
            }

            try
            {
                // Ends any drag or resize still in progress, so the controllers do not keep acting
                // on buttons that are being torn down.
                dragController?.EndDrag();
            }
            catch
            {
            }

            try
            {
                resizeController?.EndResize();
            }
            catch
            {
            }
        }

        // Always reached, so the base Panel disposes its child controls, including the buttons.
        base.Dispose(disposing);
    }

    /// <summary>
    /// Uses the button's centre to find its zone. In either strip it sets Top to 2, which reads as
    /// a coordinate inside the strip.
    /// </summary>
    public void HandleDrag(ButtonAI btn)
    {
        // Determine the center point of the dragged button
        Point center = new Point(
            btn.Left + btn.Width / 2,
            btn.Top + btn.Height / 2
        );

        // Which zone is that point inside?
        var zone = GetZone(center);

        // If moving INTO toolbar zone → snap to top
        if (zone == DesignerZone.Toolbar || zone == DesignerZone.Timed)
        {
            btn.Top = 2;
        }
    }

    /// <summary>
    /// Zones follow the panel heights. With a 600 px overlay, a 36 px toolbar and a 50 px timed
    /// strip, Y ≤ 36 gives Toolbar, Y ≥ 550 gives Timed, and anything between gives Main. Both
    /// boundaries are inclusive.
    /// </summary>
    private DesignerZone GetZone(Point pt)
    {
        // This split follows the panel geometry: the toolbar strip at the top and the timed strip
        // at the bottom.
        int timedTop = this.Height - pnlTimedZone.Height;

        // toolbar strip
        if (pt.Y <= pnlToolbarZone.Height)
            return DesignerZone.Toolbar;

        // timed strip
        if (pt.Y >= timedTop)
            return DesignerZone.Timed;

        // everything below is main
        return DesignerZone.Main;
    }

    /// <summary>
    /// Re-parents a button after a move according to where its centre lies, rewrites its EventType
    /// to match, and repacks the strip it lands in.
    /// </summary>
    public void ApplyFinalLayout(ButtonAI btn)
    {
        // A null button is ignored.
        if (btn == null) return;

        // Determine which drop zone (Toolbar, Timed, Main) the button is now inside
        Point center = new Point(
            btn.Left + btn.Width / 2,
            btn.Top + btn.Height / 2
        );
        // A strip button's place is relative to its strip; GetZone reads overlay coordinates.
        if (btn.Parent != null && btn.Parent != this)
            center = PointToClient(btn.Parent.PointToScreen(center));

        // By this point the centre is in overlay coordinates, whichever container the button was
        // in.
        var zone = GetZone(center);

        // Remove from previous parent (overlay or old zone)
        if (btn.Parent != null)
            btn.Parent.Controls.Remove(btn);

        // The zone overrides any earlier EventType. For example, a Timed button whose centre ends
        // up between the strips becomes a Button on the overlay.
        switch (zone)
        {
            case DesignerZone.Toolbar:
                btn.EventType =Enumerators.AiDesignMode.Toolbar;
                pnlToolbarZone.Controls.Add(btn);
                LayoutToolbar(); // <-- repack toolbar horizontally
                break;

            case DesignerZone.Timed:
                btn.EventType = Enumerators.AiDesignMode.Timed;
                pnlTimedZone.Controls.Add(btn);
                LayoutTimed(); // <-- repack timed zone horizontally
                break;

            case DesignerZone.Main:
                btn.EventType = Enumerators.AiDesignMode.Button;
                Controls.Add(btn); // back on overlay canvas
                break;
        }

        // Raised within its new parent so the moved button is not hidden behind its siblings.
        btn.BringToFront();
    }

    /// <summary>
    /// Repacks the top strip in its current child order: x starts at 5 with 5 px gaps, and y is 5.
    /// </summary>
    private void LayoutToolbar()
    {
        // For example, widths 80 and 60 give x 5 and 90.
        int x = 5;
        foreach (Control c in pnlToolbarZone.Controls)
        {
            c.Location = new Point(x, 5);
            x += c.Width + 5;
        }
    }

    /// <summary>
    /// Same packing as LayoutToolbar, applied to the timed strip.
    /// </summary>
    private void LayoutTimed()
    {
        int x = 5;
        foreach (Control c in pnlTimedZone.Controls)
        {
            c.Location = new Point(x, 5);
            x += c.Width + 5;
        }
    }

    /// <summary>
    /// Accepts only drags that carry a ButtonAI and offers Copy. Anything else gets None, so no
    /// drop event follows.
    /// </summary>
    public void Overlay_DragEnter(object sender, DragEventArgs e)
    {
        if (e.Data.GetDataPresent(typeof(ButtonAI)))
        {
            e.Effect = DragDropEffects.Copy;
        }
        else
        {
            e.Effect = DragDropEffects.None;
        }
    }

    /// <summary>
    /// Runs only for drags over the strips. It converts the screen point to overlay coordinates,
    /// finds the zone with GetZone, and tints the matching strip.
    /// </summary>
    public void Overlay_DragOver(object sender, DragEventArgs e)
    {
        try
        {
            // Point in client‐space of entire overlay
            Point p = this.PointToClient(new Point(e.X, e.Y));

            // Decide zone from the raw pointer location.
            DesignerZone zone = GetZone(p); // returns Main/Toolbar/Timed

            // Sets Copy without checking the data; DragDrop still returns early when no ButtonAI
            // is present.
            e.Effect = DragDropEffects.Copy; // whichever effect makes sense
            HighlightZone(zone);
        }
        catch
        {
            // swallow to avoid crashing drag‐operation
        }
    }

    /// <summary>
    /// The active strip is tinted at alpha 120 and the others go back to the alpha-60 colours set
    /// in InitializeZones.
    /// </summary>
    private void HighlightZone(DesignerZone zone)
    {
        Color buttonColor = Color.FromArgb(60, 0, 120, 215);
        Color buttonBaseActiveColor = Color.FromArgb(120, 0, 120, 215);
        Color timerColor = Color.FromArgb(60, 0, 180, 0);
        Color timerBaseActiveColor = Color.FromArgb(120, 0, 180, 0);

        pnlToolbarZone.BackColor = (zone == DesignerZone.Toolbar)
            ? buttonBaseActiveColor
            : buttonColor;

        pnlTimedZone.BackColor = (zone == DesignerZone.Timed)
            ? timerBaseActiveColor
            : timerColor;
    }
    // A zone is determined solely by the EventType.
    private DesignerZone ResolveZoneFromEventType(Enumerators.AiDesignMode eventType)
    {
        // Same mapping that RestoreLayout uses inline: Toolbar and Timed map to their own zones,
        // and every other value maps to Main.
        switch (eventType)
        {
            case Enumerators.AiDesignMode.Toolbar: return DesignerZone.Toolbar;
            case Enumerators.AiDesignMode.Timed:   return DesignerZone.Timed;
            default:             return DesignerZone.Main;
        }
    }

    /// <summary>
    /// Same boundaries as GetZone, computed fresh from the current panel heights.
    /// </summary>
    private DesignerZone GetDropZoneType(Point pt)
    {
        int toolbarBottom = pnlToolbarZone.Height;
        int timedTop = this.Height - pnlTimedZone.Height;

        if (pt.Y <= toolbarBottom)
            return DesignerZone.Toolbar;

        if (pt.Y >= timedTop)
            return DesignerZone.Timed;

        return DesignerZone.Main;
    }

    /// <summary>
    /// Adds hysteresis on top of GetDropZoneType. After a drop in a strip, the next drop counts as
    /// the same strip until the point is more than 20 px past its edge. For example, with a 36 px
    /// toolbar, Y 50 stays Toolbar (limit 56) and Y 57 falls through to the raw zone.
    /// </summary>
    private DesignerZone GetStableZone(Point pt)
    {
        // Raw calculated zone
        DesignerZone raw = GetDropZoneType(pt);

        // If we're already in Toolbar, demand leaving by a padded boundary
        if (_currentZone == DesignerZone.Toolbar)
        {
            if (pt.Y <= (pnlToolbarZone.Height + ZoneLockPadding))
                return DesignerZone.Toolbar; // stay locked
        }

        // If we’re already in Timed, demand padding the other way
        if (_currentZone == DesignerZone.Timed)
        {
            // For the timed strip the limit runs upward: with Height 600 and a 50 px strip, any Y
            // ≥ 530 stays Timed.
            if (pt.Y >= (this.Height - pnlTimedZone.Height - ZoneLockPadding))
                return DesignerZone.Timed; // stay locked
        }

        // Otherwise accept the new zone
        _currentZone = raw;
        return raw;
    }

    /// <summary>
    /// Builds a new button of the dragged type in the zone under the cursor, copies the source's
    /// settings, places it by zone, registers it, and selects it.
    /// </summary>
    private void Overlay_DragDrop(object sender, DragEventArgs e)
    {
        // Drags that carry no ButtonAI end here without any change.
        ButtonAI source = e.Data.GetData(typeof(ButtonAI)) as ButtonAI;
        if (source == null)
            return;

        Point dropPoint = new Point(e.X, e.Y);

        // Where the mouse is right now (source of truth).
        Point pCursor = this.PointToClient(dropPoint);
        // The drop zone comes from the cursor position, not from the source button's EventType.
        DesignerZone effectiveZone = GetStableZone(pCursor);

        // Container belongs to that ZONE, not to the control's EventType.
        Control container = this;
        // The container picked here must match effectiveZone, because pDrop below is converted
        // into this container's coordinates.
        switch (effectiveZone)
        {
            case DesignerZone.Toolbar: container = pnlToolbarZone; break;
            case DesignerZone.Timed:   container = pnlTimedZone;   break;
            default:             container = this;            break;
        }

        // Convert to container coordinates
        Point pDrop = container.PointToClient(dropPoint);

        // A new instance is created so the drag source itself is never moved or re-parented.
        ButtonAI newBtn = CreateButtonFromControl(source);
        if (newBtn == null)
            return;

        if (newBtn != null)
        {
            // The drop zone decides the EventType, not the drag source.
            newBtn.EventType = effectiveZone == DesignerZone.Toolbar ? Enumerators.AiDesignMode.Toolbar :
                                effectiveZone == DesignerZone.Timed   ? Enumerators.AiDesignMode.Timed   :
                                                                   Enumerators.AiDesignMode.Button;

            // These property copies mirror LoadButtonFromXml, including resetting the schedule
            // fields to false and an empty file name.
            newBtn.EventName = source.EventName;
            newBtn.ButtonName = source.ButtonName;
            newBtn.LayoutName = source.LayoutName;
            newBtn.ACTField = source.ACTField;
            newBtn.EntityType = source.EntityType;
            newBtn.TableName = source.TableName;
            newBtn.TriggerFieldName = source.TriggerFieldName;
            newBtn.UserID = source.UserID;
            newBtn.DatabaseName = source.DatabaseName;
            newBtn.OnNavigate = source.IsActive;
            newBtn.IsActive = source.IsActive;
            newBtn.IsRunStartup = source.IsRunStartup;
            newBtn.IsRunShutdown = source.IsRunShutdown;
            newBtn.IsActiveFieldChanged = source.IsActiveFieldChanged;
            newBtn.IsActiveFormClose = source.IsActiveFormClose;
            newBtn.IsActiveFormOpen = source.IsActiveFormOpen;
            // Schedule settings are reset on every drop.
            newBtn.IsRunSchedule = false;
            newBtn.IsRunScheduleFileName = "";
            newBtn.OrderID = source.OrderID;
            newBtn.OriginalPrompt = source.OriginalPrompt;
            newBtn.ACTCodeSnippet = source.ACTCodeSnippet;
            newBtn.FormulaText = source.FormulaText;
            newBtn.FunctionText = source.FunctionText;
            newBtn.ResultsFieldText = source.ResultsFieldText;
            newBtn.OverrideFieldText = source.OverrideFieldText;
            newBtn.RuleCondition = source.RuleCondition;
            newBtn.RuleAction = source.RuleAction;
            newBtn.Size = source.Size;
            // Main-canvas buttons show ButtonName; strip buttons show EventName.
            if (newBtn.EventType == Enumerators.AiDesignMode.Button)
                newBtn.Text = newBtn.ButtonName;
            else
                newBtn.Text = newBtn.EventName;
            if (source != null)
                newBtn.ImageOptions.Image = source.ImageOptions.Image;

            if (effectiveZone == DesignerZone.Toolbar)
            {
                // Places the button after the strip's existing controls, assuming each has the new
                // button's width. For example, 2 existing controls and an 80 px button give x = 2
                // × 85 + 5 = 175. The height is fitted to the strip, leaving 2 px above and below.
                int x = pnlToolbarZone.Controls.Count * (newBtn.Width + 5) + 5;
                newBtn.Location = new Point(x, 2);
                newBtn.Height = pnlToolbarZone.Height - 4;
            }
            else if (effectiveZone == DesignerZone.Timed)
            {
                // Horizontal = where you dropped
                int px = pDrop.X - (newBtn.Width / 2);
                // Centres the button on the drop X, kept 5 px inside the strip. A drop at X 20
                // with an 80 px button gives −20, which is raised to 5; on an 800 px strip, no X
                // is allowed past 715.
                px = Math.Max(5, Math.Min(px, pnlTimedZone.Width - newBtn.Width - 5));

                newBtn.Location = new Point(px, 2);
                // Fits the height to the strip, 6 px shorter than it.
                newBtn.Height = pnlTimedZone.Height - 6;
            }
            else // Main canvas
            {
                // On the main canvas the button is centred on the cursor, with no clamping or grid
                // snap.
                newBtn.Location = new Point(
                    pDrop.X - newBtn.Width / 2,
                    pDrop.Y - newBtn.Height / 2
                );
            }


            // Mouse handling is hooked before the button is added, so it responds from its first
            // click.
            EnableDragResize(newBtn);

            // Layout is suspended while the button joins designButtons and its container, then
            // resumed with an immediate layout pass.
            SuspendLayout();

            designButtons.Add(newBtn);
            container.Controls.Add(newBtn);
            newBtn.BringToFront();

            ResumeLayout(true);
            Invalidate();

            // Selecting the new button pulls focus back to the overlay, so keyboard nudging works
            // right after a drop.
            SelectButton(newBtn);
        }
    }

    /// <summary>
    /// Creates an empty instance of the source's runtime type through its parameterless
    /// constructor; a non-ButtonAI source gets a ButtonButton. No properties are copied here.
    /// </summary>
    private ButtonAI CreateButtonFromControl(Control source)
    {
        var btnSource = source as ButtonAI;
        if (btnSource != null)
            return (ButtonAI)Activator.CreateInstance(btnSource.GetType());

        return new ButtonButton();
    }

    /// <summary>
    /// Builds a button for undo/redo and paste: it copies matching properties by reflection, then
    /// sets the geometry and image explicitly.
    /// </summary>
    private ButtonAI CreateButtonFromLayout(ButtonLayoutInfo info)
    {
        // The button type follows the EventType the layout info carries, falling back to the base
        // ButtonAI type.
        ButtonAI btn = ButtonHelpers.CreateButtonFromType(info.EventType) ?? new ButtonAI();
        // Runs before the explicit Size, Location and image assignments below, so those always
        // take the values from the info.
        ApplyLayoutInfoToButton(info, btn);

        // Tag keeps the ButtonLayoutInfo the button was built from.
        btn.Size = new Size(info.Width, info.Height);
        btn.Location = new Point(info.Left, info.Top);
        btn.ImageOptions.Image = info.ButtonImage;

        // provenance for later
        btn.Tag = info;

        return btn;
    }

    /// <summary>
    /// Copies each public ButtonLayoutInfo property onto a writable button property with the same
    /// name and exactly the same type. Properties with no match are skipped.
    /// </summary>
    private static void ApplyLayoutInfoToButton(ButtonLayoutInfo info, ButtonAI btn)
    {
        // Either argument being null makes this a no-op.
        if (info == null || btn == null) return;

        // all simple properties on ButtonLayoutInfo
        PropertyInfo[] srcProps = typeof(ButtonLayoutInfo).GetProperties();
        // Reads the properties of the runtime type, so properties declared on subclasses of
        // ButtonAI can also receive values.
        PropertyInfo[] dstProps = btn.GetType().GetProperties();

        foreach (var infoProp in srcProps)
        {
            // The type test is exact, so a property whose type differs only by nullability or base
            // type is not copied.
            var match = dstProps.FirstOrDefault(p =>
                p.Name == infoProp.Name &&
                p.PropertyType == infoProp.PropertyType &&
                p.CanWrite);

            if (match == null)
            {
                continue;
            }

            try
            {
                // A setter that throws is ignored and the loop goes on to the next property, so
                // one bad value does not stop the rest from being copied.
                match.SetValue(btn, infoProp.GetValue(info));
            }
            catch
            {
                // Ignore complex/weird props you don't want to copy
            }
        }
    }
}
