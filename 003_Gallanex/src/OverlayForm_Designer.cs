using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Gallanex.AI.Core.Providers.Implementation;
using Gallanex.Core;
using Gallanex.CustomReport.AIReport;
using Gallanex.AI;
using CustomAIControls;
using CustomAIControls.APP.MVVM.Markdown;
using CustomAIControls.Tabs.Implementation.Workspace;
using DevExpress.XtraEditors;
using Gallanex.Core.Orchestration;
using Gallanex.Services;
using Gallanex.Services.Prompt;
using Gallanex.Styling;
using Gallanex.UI.Core;
using Gallanex.UI.Core.SQLDebugger;
using ControlSiteEditor.Settings;
public class OverlayFormDesigner : Form
{
    private Rectangle detailRect;
    private Bitmap _snapshot;
    /// <summary>
    /// Overlay window that shows a dimmed snapshot around the edited area
    /// and leaves a hole over that area.
    /// </summary>
    public OverlayFormDesigner(Rectangle bounds, Rectangle panelRect, Bitmap snapShot)
    {
        _snapshot = snapShot;
        // The original bitmap reference is replaced by the darkened result. Only the darkened copy
        // is kept and disposed; the caller still owns snapShot.
        _snapshot = _snapshot.AdjustBitmapBrightness(-0.25f);
        BackColor = Color.Orange;
        SetStyle(ControlStyles.UserPaint |
            ControlStyles.SupportsTransparentBackColor |
            ControlStyles.AllPaintingInWmPaint |
            ControlStyles.OptimizedDoubleBuffer, true);
        DoubleBuffered = true;
        detailRect = panelRect;

    }
    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            // Dispose the region explicitly so Windows doesn't hold a handle
            if (Region != null)
            {
                Region.Dispose();
                Region = null;
            }

            if (_snapshot != null)
            {
                _snapshot.Dispose();
                _snapshot = null;
            }
        }

        base.Dispose(disposing);
    }
    protected override void OnResize(EventArgs e)
    {
        base.OnResize(e);
        BuildRegion();   // rebuild hole whenever size changes
    }
    private void BuildRegion()
    {

        // The old region is disposed only after the new one is assigned, so the form never holds a
        // disposed Region.
        Region old = Region;

        // The region covers the whole client area minus detailRect, so clicks and painting pass
        // through the hole to the panel being edited. detailRect is used as given, in this form's
        // client coordinates.
        Region r = new Region(new Rectangle(Point.Empty, ClientSize));
        r.Exclude(detailRect);
        Region = r;

        if (old != null)
        {
            old.Dispose();
        }
    }
    protected override void OnPaint(PaintEventArgs e)
    {
        base.OnPaint(e);

        if (_snapshot != null)
            e.Graphics.DrawImage(_snapshot, 0, 0);

        // A white wash at alpha 180 is drawn over the darkened snapshot, which fades the area
        // around the hole.
        using (Brush b = new SolidBrush(Color.FromArgb(180, Color.White)))
            e.Graphics.FillRectangle(b, ClientRectangle);
    }


    protected override void OnDragEnter(DragEventArgs drgevent)
    {
        // These handlers reject every drag over the overlay, so items can only be dropped through
        // the hole.
        drgevent.Effect = DragDropEffects.None;
    }

    protected override void OnDragOver(DragEventArgs drgevent)
    {
        drgevent.Effect = DragDropEffects.None;
    }

    protected override void OnDragDrop(DragEventArgs drgevent)
    {
        drgevent.Effect = DragDropEffects.None;
    }
}
/// <summary>
/// Handles live dragging of a control with grid-snap (toggle via Alt).
/// Attaches to global message loop to track mouse movement.
/// </summary>
public class DesignerDragController : IMessageFilter
{
    private CustomAIControls.ButtonAI target;
    private DesignOverlay overlay;
    private Point mouseDownScreen;
    private Point startLocation;

    // 🔴 HARDCODED GRID SIZE
    private const int GridSize = 10;
    private const bool SnapEnabled = true;

    private bool dragging;
    private Point gridOrigin = Point.Empty;
    private int SnapX(int value)
    {
        return Snap(value, gridOrigin.X);
    }

    private int SnapY(int value)
    {
        return Snap(value, gridOrigin.Y);
    }
    private int Snap(int value, int origin)
    {
        // Hold Alt to disable snap
        if ((Control.ModifierKeys & Keys.Alt) == Keys.Alt)
            return value;

        // Rounds the offset from the grid origin to the nearest multiple of GridSize, so the grid
        // lines pass through the origin rather than through 0. With origin 3 and value 27,
        // (27-3)/10 = 2.4 rounds to 2, giving 3+20 = 23. Math.Round uses banker's rounding, so an
        // exact half such as 15 from origin 0 gives 20, but 25 also gives 20.
        return origin + (int)(Math.Round((value - origin) / (double)GridSize) * GridSize);
    }
    /// <summary>
    /// Begins drag operation for specified control.
    /// </summary>
    public void BeginDrag(CustomAIControls.ButtonAI ctrl, DesignOverlay designOverlay)
    {
        if (ctrl == null)
            return;

        target = ctrl;
        overlay = designOverlay;
        mouseDownScreen = Cursor.Position;
        startLocation = ctrl.Location;

        // The origin is reset on every drag, so a drag without an overlay snaps to the parent's
        // 0,0.
        gridOrigin = Point.Empty;

        if (overlay != null)
        {
            Point originScreen = overlay.GetGridOrigin();

            if (target.Parent != null)
            {
                // GetGridOrigin's result is treated as a point in overlay client space. It is
                // taken to screen space here, then into the parent's client space, so snapping
                // works in the same coordinates as target.Location.
                Point localOrigin = overlay.PointToScreen(originScreen);
                gridOrigin = target.Parent.PointToClient(localOrigin);
            }
            else
            {
                // Without a parent the origin is used unconverted, as though it were already in
                // the control's coordinate space.
                gridOrigin = originScreen;
            }
        }
        dragging = true;
        target.Capture = true;
        Application.AddMessageFilter(this);
    }
    /// <summary>
    /// Ends drag and commits final position to align overlay.
    /// </summary>
    public void EndDrag()
    {
        dragging = false;

        Application.RemoveMessageFilter(this);

        if (target != null)
        {
            target.Capture = false; // ✅ Release mouse properly
            target.Cursor = Cursors.Default;
        }

        if (overlay != null && target != null)
        {
            overlay.ApplyFinalLayout(target);
            overlay.Invalidate(); // ✅ Redraw handles
        }

        target = null;
        overlay = null;
    }

    /// <summary>
    /// Intercepts mouse move & mouse up for active drag operation.
    /// </summary>
    public bool PreFilterMessage(ref Message m)
    {
        if (!dragging) return false;

        if (m.Msg == 0x0200) // MOUSE MOVE
        {
            // The delta uses screen coordinates from Cursor.Position instead of the message's
            // lParam, so it stays correct while the control moves under the cursor.
            Point current = Cursor.Position;
            int dx = current.X - mouseDownScreen.X;
            int dy = current.Y - mouseDownScreen.Y;

            // The snap is applied to the absolute position (start + delta), not step by step, so
            // rounding errors never build up over many mouse moves.
            int newLeft = SnapX(startLocation.X + dx);
            int newTop = SnapY(startLocation.Y + dy);

            target.Location = new Point(newLeft, newTop);

            if (overlay != null)
            {
                overlay.HandleDrag(target);
                overlay.Invalidate();
            }

            // Returning true consumes WM_MOUSEMOVE, so the target never sees these moves during a
            // drag.
            return true;
        }
        else if (m.Msg == 0x0202) // MOUSE UP
        {
            // EndDrag removes this filter while it is still running inside PreFilterMessage. The
            // dragging flag is cleared first, so any later message is passed through.
            EndDrag();
            return true; // consume
        }

        return false;
    }
}
class DesignerPanelDocked : Panel
{
    public DesignerPanelDocked()
    {
        SetStyle(ControlStyles.AllPaintingInWmPaint, true);
        SetStyle(ControlStyles.UserPaint, true);
        SetStyle(ControlStyles.OptimizedDoubleBuffer, true);
        DoubleBuffered = true;
    }
}
/// <summary>
/// Handles live resize of a control using the active handle,
/// with grid-snap (hold Alt to disable).
/// </summary>
public class DesignerResizeController : IMessageFilter
{
    private Control target;
    private Control parentSurface;
    private Point mouseDownScreen;
    private Size startSize;
    private bool resizing;
    private Point startLocation;

    // 🔴 HARDCODED GRID SIZE
    private const int GridSize = 10;
    private const bool SnapEnabled = true;

    private Enumerators.ResizeHandle activeHandle;

    private int Snap(int value)
    {
        // Hold Alt to temporarily disable snap
        if ((Control.ModifierKeys & Keys.Alt) == Keys.Alt)
            return value;

        // Snaps to multiples of GridSize measured from 0 in parent coordinates, with no grid
        // origin, so a resized edge can land off the grid that dragging uses. A value of 14
        // becomes 10, and 16 becomes 20.
        return (int)(Math.Round(value / (double)GridSize) * GridSize);
    }
    /// <summary>
    /// Begins resize of specified control using the active handle type.
    /// </summary>
    public void BeginResize(Control ctrl, Enumerators.ResizeHandle handle)
    {
        target = ctrl;
        parentSurface = ctrl.Parent;
        activeHandle = handle;

        mouseDownScreen = Cursor.Position;
        startSize = ctrl.Size;
        startLocation = ctrl.Location;
        resizing = true;

        target.Capture = true;

        Application.AddMessageFilter(this);
    }
    /// <summary>
    /// Ends resize operation and releases message loop & mouse capture.
    /// </summary>
    public void EndResize()
    {
        resizing = false;
        Application.RemoveMessageFilter(this);

        if (target != null)
        {
            target.Capture = false;
            target.Cursor = Cursors.Default;
        }
    }

    public bool PreFilterMessage(ref Message m)
    {
        if (!resizing) return false;

        if (m.Msg == 0x0200) // MOUSE MOVE
        {
            Point current = Cursor.Position;

            int dx = current.X - mouseDownScreen.X;
            int dy = current.Y - mouseDownScreen.Y;

            switch (activeHandle)
            {
                case Enumerators.ResizeHandle.BottomRight:
                    target.Width = Snap(startSize.Width + dx);
                    target.Height = Snap(startSize.Height + dy);
                    break;

                case Enumerators.ResizeHandle.Right:
                    target.Width = Snap(startSize.Width + dx);
                    break;

                case Enumerators.ResizeHandle.Bottom:
                    target.Height = Snap(startSize.Height + dy);
                    break;

                case Enumerators.ResizeHandle.Top:
                    // Top and Left are snapped on their own, separately from the height and width
                    // derived from them. Because of this the opposite edge can drift by up to one
                    // grid step.
                    target.Top = Snap(startLocation.Y + dy);
                    // Height is computed from the unsnapped dy, so dragging the top edge down past
                    // the bottom makes the value negative, which WinForms clamps.
                    target.Height = Snap(startSize.Height - dy);
                    break;

                case Enumerators.ResizeHandle.Left:
                    target.Left = Snap(startLocation.X + dx);
                    target.Width = Snap(startSize.Width - dx);
                    break;

                case Enumerators.ResizeHandle.TopRight:
                    target.Top = Snap(startLocation.Y + dy);
                    target.Height = Snap(startSize.Height - dy);
                    target.Width = Snap(startSize.Width + dx);
                    break;

                case Enumerators.ResizeHandle.TopLeft:
                    target.Left = Snap(startLocation.X + dx);
                    target.Width = Snap(startSize.Width - dx);
                    target.Top = Snap(startLocation.Y + dy);
                    target.Height = Snap(startSize.Height - dy);
                    break;

                case Enumerators.ResizeHandle.BottomLeft:
                    target.Left = Snap(startLocation.X + dx);
                    target.Width = Snap(startSize.Width - dx);
                    target.Height = Snap(startSize.Height + dy);
                    break;
            }

            // parentSurface is captured at BeginResize. If the control had no parent at that time,
            // this call throws.
            parentSurface.Invalidate();
            // Resize messages are not consumed, unlike drag messages, so the control and its
            // handles still receive mouse moves and mouse ups.
            return false; // DO NOT consume; let control update normally
        }
        else if (m.Msg == 0x0202) // MOUSE UP
        {
            EndResize();
            return false;
        }

        return false;
    }
}
public class OverlayFormAct : Form
{
    /// <summary>
    /// Initializes a nearly invisible overlay window used to capture a control drag-drop operation.
    /// The overlay accepts control drops and passes the destination point back to the parent.
    /// </summary>

    public event Action<Control, Point> ControlDropped;
    public OverlayFormAct(Control ownerControl, int widthOffset, int heightOffset)
    {
        FormBorderStyle = FormBorderStyle.None;   // no title bar
        ShowInTaskbar = false;                    // not in Alt-tab / taskbar
        TopMost = true;                           // always on top
        AllowDrop = true;                         // accept drops

        // Transparent window
        BackColor = Color.Red;  
        // Color.Empty as the TransparencyKey makes no colour transparent. Near-invisibility comes
        // from Opacity alone, so the window still receives drag events.
        TransparencyKey = Color.Empty;
        Opacity = 0.01;          // almost invisible, but still a window
        StartPosition = FormStartPosition.Manual;
        Location = new Point(0, 100);
        Size = new Size(400, 400);
        DragEnter += (s, e) =>
        {
            e.Effect = DragDropEffects.Copy;
        };

        DragOver += (s, e) =>
        {
            e.Effect = DragDropEffects.Copy;
            Cursor.Current = Cursors.Hand;
        };

        DragDrop += (s, e) =>
        {
            // Convert overlay point to client coordinates
            Point clientPoint = PointToClient(new Point(e.X, e.Y));

            // Get the control being dragged
            Control data = e.Data.GetData(typeof(Control)) as Control;

            // Pass the data back to form
            ControlDropped?.Invoke(data, clientPoint);
            // The overlay closes after a single drop, so each instance serves one drop.
            this.Close();
        };
    }
}
