/*
 * Opens the in-place layout designer over an ACT panel. It snapshots the panel, lays a
 * DesignOverlay over it, installs the keyboard filter, hooks drag events, and creates a
 * DesignerToolbarForm whose events are routed to the overlay. The overlay's SelectedButtonChanged
 * keeps the toolbar's selection in step, and DesignerClosed removes the filter. If any step
 * throws, the partial setup is undone and null is returned after a message box.
 */
using Act.Framework;
using Act.UI;
using CustomAIControls;
using Gallanex.AI;
using static Gallanex.AI.Common.HelpersACTData;
using System;
using System.Drawing;
using System.Windows.Forms;

    public static class ImpactDesigner
    {
        public static DesignOverlay OpenDesigner(
            ActApplication hostApplication,
            ActFramework hostFramework,
            ACTTableName tableName,
            string entityname,
            PreferencesAI preferencesAI,
            Control actTopPanel,
            String xmlLayoutFile,
            ButtonAI droppedButton,
            Point dropPoint,
            Control RichTextControl)
        {
            DesignOverlay overlay = null;
            DesignerKeyboardFilter filter = null;
            try
            {
                // 1. Capture underlying ACT UI
                var snapshot = Gallanex.AI.UI.helpers.CaptureControlAct.CaptureControl(actTopPanel);
                // DrawToBitmap renders actTopPanel into the snapshot from its top-left corner,
                // giving the overlay an image of the panel as it currently looks.
                actTopPanel.DrawToBitmap(snapshot, new Rectangle(0, 0, snapshot.Width, snapshot.Height));

                // 2. Create overlay UI
                overlay = new DesignOverlay(
                         hostApplication,
                         hostFramework,
                            tableName,
                           entityname,
                           preferencesAI,
                            xmlLayoutFile,
                            snapshot,
                            droppedButton,
                            actTopPanel,
                         dropPoint);


                // Keyboard shortcuts while the designer is open
            filter = new DesignerKeyboardFilter(overlay);
            // The filter sees every message of the application's message loop, so it has to be
            // removed again. The DesignerClosed handler does this on close, and the catch block
            // does it if setup fails.
            Application.AddMessageFilter(filter);
            overlay.DesignerClosed += (s, e) => Application.RemoveMessageFilter(filter);
                // 3. Overlay layout setup


                overlay.Dock = DockStyle.Fill;
                // Docked to Fill, the overlay covers the whole panel; BringToFront places it above
                // the existing ACT controls in z-order.
                actTopPanel.Controls.Add(overlay);
                overlay.BringToFront();
                overlay.StartPlacement();
                overlay.LoadButtonFromXml();


                // 4. Enable drag enter (drop from palette)
                actTopPanel.AllowDrop = true;
                // Drag handlers go on the panel itself, and the catch block detaches these same
                // handlers if a later step throws.
                actTopPanel.DragEnter += overlay.Overlay_DragEnter;
                actTopPanel.DragOver  += overlay.Overlay_DragOver;


                // 5. Designer toolbar panel
                var toolbar = new DesignerToolbarForm(
                      hostApplication,
                      hostFramework,
                      tableName,
                         entityname,
                          preferencesAI);

                // When the designer opens from a drop, the toolbar starts out showing that button;
                // otherwise its selection arrives later through SelectedButtonChanged.
                if (droppedButton != null)
                {
                    toolbar.SetSelectedButton(droppedButton);
                  
                }

                overlay.Toolbar = toolbar;


                overlay.SelectedButtonChanged += (s, btn) =>
                {
                    toolbar.SetSelectedButton(btn);
                };



                // Closing goes through the overlay first, and the toolbar is then closed only if
                // it has not already been disposed.
                toolbar.CloseClicked += (s, e) => {
                    overlay.CloseDesigner();

                    // If toolbar still exists, close it
                    if (toolbar != null && !toolbar.IsDisposed)
                    {
                        toolbar.CloseToolbarFromDesigner();
                    }
                };

                toolbar.CancelClicked += (s, e) => overlay.CancelDesigner();
                toolbar.DragClicked += (s, e) => overlay.StartPlacement();

           

                // Edit and Test both simulate a click on the dropped button, and do nothing when
                // the designer was opened without one.
                toolbar.EditClicked += (s, e) =>
                {
                if (droppedButton != null) droppedButton.PerformClick();
                 
                };

                toolbar.TestClicked += (s, e) =>
                {
                    if (droppedButton != null) droppedButton.PerformClick();
                };

   
  

           

                toolbar.RemoveClicked += (s, e) => overlay.RemoveSelectedButton();

                // ----------------------------------------------------
                // POSITION toolbar near the RichTextControl (top left)
                // ----------------------------------------------------
                Form parentForm = actTopPanel.FindForm();

                // The toolbar is shown only when the panel sits on a form. Shown with that form as
                // owner, it stays in front of the form without being TopMost over other
                // applications.
                if (parentForm != null)
                {
                    // Aligned with the RichTextControl's left edge
                    Point leftAligned = RichTextControl.PointToScreen(new Point(
                        0,
                         60)); 

                    // The location is the screen point 60 pixels below the RichTextControl's
                    // top-left corner; a control at screen (100, 200) puts the toolbar at (100,
                    // 260).
                    toolbar.Location = leftAligned;

                    // ----------------------------
                    // Do NOT make it TopMost
                    // ----------------------------
                    toolbar.TopMost = false;

                    // Show toolbar
                    toolbar.Show(parentForm);
                }

                return overlay;
            }
            catch (Exception ex)
            {
                // Rollback removes what setup added: the message filter, then the drag handlers
                // and the overlay child, each only if it was created before the failure.
                if (filter != null) Application.RemoveMessageFilter(filter);
                if (overlay != null)
                {
                    actTopPanel.DragEnter -= overlay.Overlay_DragEnter;
                    actTopPanel.DragOver -= overlay.Overlay_DragOver;
                    actTopPanel.Controls.Remove(overlay);
                }
                MessageBox.Show(ex.Message, "Impact AI Studio");
                // A null result tells the caller that the designer did not open.
                return null;
            }
        }

    }
