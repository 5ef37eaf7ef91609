/*
 * A list box that works as a form designer's toolbox: it draws each entry as an icon and a name,
 * fills itself with ToolboxItem entries, and hands a chosen entry to the designer. The entries
 * come from a fixed catalogue picked by a ToolboxType mode, from a fixed set of attached-to
 * controls plus custom sub-entities, or from the field descriptors of one entity in the host
 * framework. Each of these three fill methods clears the list first, so only the last call's set
 * is shown. A double-click or the Enter key passes the selected entry to the root designer's
 * IToolboxUser.ToolPicked, and a single click starts a copy drag of the entry under the cursor. A
 * mouse press also writes a value taken from the entry into the Tag of the root Form. DesignerHost
 * must be set before the field-based fill, the mouse handler or the Enter key run, because each of
 * them reads it.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;

using Gallanex.Common.Classes;
using Gallanex.Common.Classes.CustomControls;
using Act.Framework;
using Act.Framework.CustomEntities;
using Gallanex.Common.Utilities;
using Act.Framework.Database;
using Act.Framework.MutableEntities;

//  This is the Toolbox for the Panel Control
namespace Gallanex.UI.Designer
{
    /// <summary>
    /// Entries are System.Drawing.Design.ToolboxItem objects. Most are built from a control type
    /// plus a display name and a Properties dictionary. The mouse handler reads some of those keys
    /// back (ACTField, ACTCustomTable, LinkedTable). A ToolboxItem's ToString returns its
    /// DisplayName, and that text is what the overridden Sort orders by.
    /// </summary>
    internal class MyToolbox : System.Windows.Forms.ListBox
    {
        /// <summary>
        /// The design surface host. The mouse handler casts its RootComponent to Form and asks for
        /// that component's designer. The field-based fill and the two on-surface checks walk
        /// Container.Components to see which controls are already placed. It starts null, and only
        /// the DesignerHost setter assigns it.
        /// </summary>
        private System.ComponentModel.Design.IDesignerHost m_designerHost = null;
        /// <summary>
        /// Chooses which fixed set AddToolboxItems builds, and whether a double-click removes the
        /// picked entry. It starts as dataToolTypes, so a toolbox whose mode was never set fills
        /// with the four connection and command-builder types.
        /// </summary>
        private ToolboxType m_toolboxtype = ToolboxType.dataToolTypes;
        /// <summary>
        /// Each fill method builds a fresh pointer entry and stores it here, replacing the previous
        /// one.
        /// </summary>
        private System.Drawing.Design.ToolboxItem pointer;
        /// <summary>
        /// Stored only by AddToolboxItemsACTFields, together with entityname, so that
        /// RefreshToolboxItemsACTFields can rebuild the same list later; RemoveToolboxItem treats a
        /// null here as "not yet filled". AddToolboxItems and AddToolboxItemsCustomControls take
        /// parameters with the same names, which shadow these fields, so those two methods leave
        /// both fields untouched.
        /// </summary>
        private Act.Framework.ActFramework HostFramework;
        /// <summary>
        /// Name of the entity whose fields the field-based fill lists; null until that fill has run
        /// once.
        /// </summary>
        private string entityname;

        /// <summary>
        /// Only passes the reference through; assigning a new host does not refill or repaint the
        /// list.
        /// </summary>
        public System.ComponentModel.Design.IDesignerHost DesignerHost
        {
            get
            {
                return m_designerHost;
            }
            set
            {
                m_designerHost = value;
            }
        }

        /// <summary>
        /// Changing the mode does not repopulate the list; call AddToolboxItems afterwards for the
        /// new set to appear.
        /// </summary>
        public ToolboxType ToolboxType
        {
            get
            {
                return m_toolboxtype;
            }
            set
            {
                m_toolboxtype = value;
            }
        }

        /// <summary>
        /// Prepares the list for owner drawing and attaches the key, mouse and draw handlers. The
        /// list stays empty until one of the fill methods runs.
        /// </summary>
        public MyToolbox()
        {
            try
            {
                SetDefaultProperties();
                AddEventHandlers();
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Owner drawing at a fixed height sends every row through list_DrawItem at 16 pixels, the
        /// same size as the blank bitmap given to each pointer entry. Single selection means
        /// SelectedIndex names the one entry the key and mouse handlers act on.
        /// </summary>
        private void SetDefaultProperties()
        {
            this.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.SelectionMode = System.Windows.Forms.SelectionMode.One;
            this.ItemHeight = 16;
        }

        private void AddEventHandlers()
        {
            this.KeyDown += new KeyEventHandler(list_KeyDown);
            this.MouseDown += new MouseEventHandler(list_MouseDown);
            this.DrawItem += new DrawItemEventHandler(list_DrawItem);
        }

        /// <summary>
        /// Paints one row in three steps: a slate-grey fill when the row is the selected one, then
        /// the entry's bitmap centred vertically at the left edge, then its display name in the
        /// remaining width. Rows that are not selected get no fill of their own. Any exception ends
        /// the paint for that row without output, for example an entry whose Bitmap is null, or a
        /// call with Index -1 on an empty list.
        /// </summary>
        private void list_DrawItem(object sender, DrawItemEventArgs e)
        {
            try
            {
                ListBox list = sender as System.Windows.Forms.ListBox;
                if (list == null)
                    return;
                // selected?
                if (this.SelectedIndex == e.Index)
                {
                    // The highlight is tested against this list's SelectedIndex, not e.State, so
                    // it follows whatever index the key handler last set.
                    e.Graphics.FillRectangle(Brushes.LightSlateGray, e.Bounds);
                }

                // The entry is cast with "as". A non-ToolboxItem entry yields null, and the Bitmap
                // read on the next line then throws into the catch, leaving the row undrawn.
                ToolboxItem item = list.Items[e.Index] as ToolboxItem;

                // calculate rectangles for image and text
                Rectangle imageRect = new Rectangle(e.Bounds.Location.X, e.Bounds.Location.Y + e.Bounds.Height / 2 - item.Bitmap.Height / 2, item.Bitmap.Width, item.Bitmap.Height);
                // Example: row bounds at (0, 32), 150 by 16, with a 16 by 16 icon give an icon
                // rectangle at (0, 32 + 8 - 8) = (0, 32), 16 by 16. This text rectangle then
                // starts at x = 0 + 16 + 5 = 21, with width 150 - 16 = 134 and the row's full
                // height.
                Rectangle textRect = new Rectangle(e.Bounds.Location.X + imageRect.Width + 5, e.Bounds.Location.Y,
                  e.Bounds.Width - imageRect.Width, e.Bounds.Height);
                // The text is centred vertically within the row height and starts at the left of
                // its rectangle, so names line up beside their icons whatever their length.
                StringFormat stringFormat = new StringFormat();
                stringFormat.LineAlignment = StringAlignment.Center;
                stringFormat.Alignment = StringAlignment.Near;

                // draw icon and text
                e.Graphics.DrawImage(item.Bitmap, imageRect);
                // The font is sized in world units (12) against the fixed ItemHeight of 16, so the
                // text fits the row whatever the DPI setting. A new Font is created on every paint
                // and disposed after drawing.
                using (Font font = new Font("Verdana", 12, FontStyle.Regular, GraphicsUnit.World))
                    e.Graphics.DrawString(item.DisplayName, font,
                          Brushes.Black, textRect, stringFormat);
                stringFormat.Dispose();
            }
            catch (System.Exception ex)
            {
                // Exceptions from the paint stop here; the string the call builds is discarded and
                // nothing is reported.
                ex.ToString();
            }
        }

        /// <summary>
        /// Handles every mouse press on the list. First it sets the Tag of the designer's root Form
        /// from the selected entry. Then, unless position 0 is selected, a double-click hands the
        /// selected entry to the root designer, and a single click starts a copy drag of the entry
        /// under the cursor. The root component must be a Form: otherwise the cast throws and the
        /// outer catch ends the handler before any pick or drag.
        /// </summary>
        private void list_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {
                ListBox list = sender as System.Windows.Forms.ListBox;
                System.Drawing.Rectangle oldRectangle = list.GetItemRectangle(0);

                try
                {
                    oldRectangle = list.GetItemRectangle(this.SelectedIndex);
                }
                catch (System.Exception ex)
                {
                    ex.ToString();
                }

                // The whole list is repainted so the highlight drawn by list_DrawItem follows the
                // selection. The next line sets the root Form's Tag to the selected entry's
                // ACTField property. For GenericControls entries that is their placeholder text;
                // for the new-field entries it is the NeedNewACTFieldinACT! marker.
                this.Invalidate();
                ((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = ((ToolboxItem)list.Items[SelectedIndex]).Properties["ACTField"];

                // The type-name checks that follow replace that Tag for six control types.
                // TypeName holds the full type name, so each string must match namespace and class
                // exactly; if such a class were renamed or moved, the ACTField value would stay in
                // the Tag without any error. At most one check can match, because an entry has one
                // TypeName.
                if (((ToolboxItem)list.Items[SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity")
                {
                    ((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = "Opportunities";
                }
                if (((ToolboxItem)list.Items[SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToTextGroup")
                {
                    ((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = "Groups";
                }
                if (((ToolboxItem)list.Items[SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToTextCompany")
                {
                    ((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = "Companies";
                }
                if (((ToolboxItem)list.Items[SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToTextContact")
                {
                    ((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = "Contacts";
                }
                // Custom-table entries from AddToolboxItemsCustomControls carry the sub-entity's
                // exact name under ACTCustomTable. The Tag becomes that name: a sub-entity named
                // PROJECTS gives the Tag PROJECTS.
                if (((ToolboxItem)list.Items[SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToCustomTable")
                {
                    ((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = ((ToolboxItem)list.Items[SelectedIndex]).Properties["ACTCustomTable"];
                }
                // The per-sub-entity picklist entries of the SpecializedControls mode carry the
                // sub-entity name under LinkedTable. The five fixed picklist entries use other
                // control types, so they keep the ACTField lookup result instead.
                if (((ToolboxItem)list.Items[SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.LinkCustomTableFields")
                {
                    ((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = ((ToolboxItem)list.Items[SelectedIndex]).Properties["LinkedTable"];
                }

                // Position 0 is excluded from picking and dragging. AddToolboxItems and
                // AddToolboxItemsCustomControls put the pointer entry there before adding any
                // other entry.
                if (this.SelectedIndex != 0)
                {
                    // A double-click raises MouseDown with Clicks set to 2; only that press picks
                    // the tool.
                    if (e.Clicks == 2)
                    {
                        // The host is fetched again as a service from DesignerHost, and the
                        // designer of its root component is asked for IToolboxUser. If the root
                        // designer lacks that interface, the double-click does nothing further.
                        System.ComponentModel.Design.IDesignerHost idh = (System.ComponentModel.Design.IDesignerHost)DesignerHost.GetService(typeof(System.ComponentModel.Design.IDesignerHost));
                        System.Drawing.Design.IToolboxUser itu = idh.GetDesigner(idh.RootComponent) as System.Drawing.Design.IToolboxUser;
                        if (itu != null)
                        {
                            // ToolPicked gives the selected entry to the root designer, which
                            // decides how the tool is placed on the surface.
                            itu.ToolPicked((ToolboxItem)list.Items[SelectedIndex]);

                            // If we're related to a list of ACT Fields remove the selection
                            if (this.ToolboxType == ToolboxType.ACTAvailableFieldToolTypes)
                            {
                                // In the available-fields mode a picked entry is removed from this
                                // list, and the selection moves to the entry that takes its place.
                                // Example: with 5 entries and index 4 picked, 4 entries remain; 4
                                // is past the last index 3, so 3 is selected. Picking index 2
                                // instead keeps index 2, which is now the next entry. Removing the
                                // only entry assigns -1, which clears the selection.
                                int tmpIndex = SelectedIndex;
                                list.Items.RemoveAt(this.SelectedIndex);
                                if (tmpIndex > list.Items.Count -1)
                                {
                                    list.SelectedIndex = list.Items.Count - 1;
                                }
                                else
                                {
                                    list.SelectedIndex = tmpIndex;
                                }

                            }
                        }
                    }
                    else if (e.Clicks < 2)
                    {
                        try
                        {
                            // The drag uses the entry under the cursor, not SelectedIndex.
                            // IndexFromPoint returns -1 below the last row, and then no drag
                            // starts.
                            int tmpIndex = list.IndexFromPoint(e.X, e.Y);
                            if (tmpIndex != -1)
                            {
                                // DoDragDrop does not return until the drag ends. Copy is the only
                                // effect offered, and nothing here removes the entry whatever the
                                // drop target does.
                                list.DoDragDrop(list.Items[tmpIndex], System.Windows.Forms.DragDropEffects.Copy);
                            }
                        }
                        catch (System.Exception ex)
                        {
                            // Drag failures are logged with their message and do not reach the
                            // outer catch.
                            Gallanex.Common.Utilities.LogError.Write(ex, ex.Message);
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                // Any other failure ends the handler here without being logged, including the
                // casts to MyToolbox, Form and ToolboxItem.
                ex.ToString();
            }
        }

        /// <summary>
        /// Moves the selection with Up and Down and picks the selected entry with Enter. It
        /// repaints only the rows whose highlight changes. The arrow keys are taken over from the
        /// list box only when this handler actually moves the selection; at either end the key is
        /// left unhandled.
        /// </summary>
        private void list_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                ListBox list = sender as System.Windows.Forms.ListBox;
                // Row 0's rectangle is the fallback for the repaint. On an empty list this call
                // already throws, and the outer catch logs it.
                Rectangle oldRectangle = list.GetItemRectangle(0);

                try
                {
                    // With no selection SelectedIndex is -1, so this lookup throws and the row-0
                    // rectangle stays in use.
                    oldRectangle = list.GetItemRectangle(this.SelectedIndex);
                }
                catch (System.Exception ex)
                {
                    ex.ToString();
                }

                switch (e.KeyCode)
                {
                    case System.Windows.Forms.Keys.Up:
                        // Up moves only when a row above exists; at index 0 nothing changes.
                        if (this.SelectedIndex > 0)
                        {
                            // Marking the key handled keeps the list box's own arrow handling from
                            // moving the selection a second time.
                            e.Handled = true;
                            this.SelectedIndex = this.SelectedIndex - 1;
                            list.SelectedIndex = this.SelectedIndex;
                            // Both the old and the new row are invalidated, because list_DrawItem
                            // decides the fill from SelectedIndex. Moving from 3 to 2 repaints
                            // rows 3 and 2 and leaves the rest alone.
                            list.Invalidate(oldRectangle);
                            list.Invalidate(list.GetItemRectangle(this.SelectedIndex));
                        }
                        break;
                    case System.Windows.Forms.Keys.Down:
                        // Down moves while the next index is inside the list. With 5 entries at
                        // index 4 the test is 5 < 5, which is false, so nothing moves. With no
                        // selection (-1) the test is 0 < 5, and the first entry becomes selected.
                        if ((this.SelectedIndex + 1) < list.Items.Count)
                        {
                            e.Handled = true;
                            this.SelectedIndex = this.SelectedIndex + 1;
                            list.SelectedIndex = this.SelectedIndex;
                            list.Invalidate(oldRectangle);
                            list.Invalidate(list.GetItemRectangle(this.SelectedIndex));
                        }
                        break;
                    // Enter picks the selected entry as a double-click does, with two differences:
                    // it does not skip position 0, and it does not remove the entry in the
                    // available-fields mode. It also asks DesignerHost directly for the root
                    // designer rather than going through GetService.
                    case System.Windows.Forms.Keys.Return:
                        if (DesignerHost == null)
                            Gallanex.Common.Utilities.LogError.Write(new Exception("IDH = Null"), "idh Null");
                        System.Drawing.Design.IToolboxUser itu = DesignerHost.GetDesigner(DesignerHost.RootComponent) as System.Drawing.Design.IToolboxUser;
                        if (itu != null)
                        {
                            // With no selection, the Items[-1] read throws and the outer catch
                            // logs it.
                            itu.ToolPicked((ToolboxItem)list.Items[SelectedIndex]);
                            list.Invalidate(oldRectangle);
                            list.Invalidate(list.GetItemRectangle(this.SelectedIndex));
                        }
                        break;
                    case System.Windows.Forms.Keys.Right:
                    // Every other key, Right included, only writes a line to the console and
                    // leaves Handled false, so the list box still processes the key itself.
                    default:
                        System.Console.WriteLine("Error: Not able to add");
                        break;
                }
            }
            catch (System.Exception ex)
            {
                // Unlike the mouse handler, this handler logs its failures with their message.
                Gallanex.Common.Utilities.LogError.Write(ex, ex.Message);
            }
        }

        /// <summary>
        /// Fills the list from a fixed catalogue chosen by ToolboxType. Entries built through
        /// AddItem take their name and icon from the type; the hand-built entries get a DisplayName
        /// and Properties values. Only the SpecializedControls and windowsFormsCascadeTypes modes
        /// read HostFramework, so the other modes accept null. entityname is copied into EntityName
        /// properties and compared with sub-entity names, but it is not stored.
        /// </summary>
        public void AddToolboxItems(ActFramework HostFramework, string entityname)
        {
            // Clearing first makes the call replace the list rather than extend it; the previous
            // entries and the selection are gone.
            this.Items.Clear();

            // The pointer has no type, so it gets a blank 16 by 16 bitmap. list_DrawItem sizes the
            // icon rectangle from the entry's Bitmap and would fail on this row without one.
            pointer = new ToolboxItem();
            pointer.DisplayName = "<Pointer>";
            pointer.Bitmap = new Bitmap(16, 16);
            this.Items.Add(pointer);

            // The modes none, ACTAvailableFieldToolTypes and CodeSnippets add nothing after the
            // pointer. Only ACTCustomToolTypes and windowsFormsCascadeTypes end with Sort; every
            // other mode keeps the order written here.
            switch (ToolboxType)
            {
                case ToolboxType.none:
                    break;
                case ToolboxType.ACTAvailableFieldToolTypes:
                    break;
                case ToolboxType.CodeSnippets:
                    break;
                // Each entry here names a control type and usually two properties. ACTField holds
                // placeholder text whose part after FieldSelector= varies with the control: Date
                // for the calendars, Number for the numeric edit and up-down boxes, YesNo for the
                // check box. EntityName holds the entity passed in. When the entry is pressed, the
                // mouse handler copies the ACTField text into the root Form's Tag.
                case ToolboxType.GenericControls:
                    ToolboxItem tbi_1 = new ToolboxItem(typeof(TextBoxIncrementalGallanex));
                    tbi_1.DisplayName = "Auto Increment";
                    tbi_1.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tbi_1.Properties.Add("EntityName", entityname);
                    Items.Add(tbi_1);
                    ToolboxItem tbcc = new ToolboxItem(typeof(CalendarComboGallanex));
                    tbcc.DisplayName = "Calendar Combo";
                    tbcc.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Date");
                    tbcc.Properties.Add("EntityName", entityname);
                    Items.Add(tbcc);
                    ToolboxItem tbcm = new ToolboxItem(typeof(CalendarMonthGallanex));
                    tbcm.DisplayName = "Calendar Month";
                    tbcm.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Date");
                    tbcm.Properties.Add("EntityName", entityname);
                    Items.Add(tbcm);
                    ToolboxItem tb_1 = new ToolboxItem(typeof(CheckBoxGallanex));
                    tb_1.DisplayName = "Check Box";
                    tb_1.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=YesNo");
                    tb_1.Properties.Add("EntityName", entityname);
                    Items.Add(tb_1);
                    ToolboxItem tb_2 = new ToolboxItem(typeof(CheckedListBoxGallanex));
                    tb_2.DisplayName = "Checked List Box";
                    tb_2.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_2.Properties.Add("EntityName", entityname);
                    Items.Add(tb_2);
                    ToolboxItem tb_3 = new ToolboxItem(typeof(ComboBoxGallanex));
                    tb_3.DisplayName = "Combo Box";
                    tb_3.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_3.Properties.Add("EntityName", entityname);
                    Items.Add(tb_3);
                    // The two date-range entries reuse CalendarComboGallanex; they differ from
                    // each other only in display name and ACTField value.
                    ToolboxItem tb_4 = new ToolboxItem(typeof(CalendarComboGallanex));
                    tb_4.DisplayName = "Date Range Activity";
                    tb_4.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_4.Properties.Add("EntityName", entityname);
                    Items.Add(tb_4);
                    ToolboxItem tb_5 = new ToolboxItem(typeof(CalendarComboGallanex));
                    tb_5.DisplayName = "Date Range Custom";
                    tb_5.Properties.Add("ACTField", "");
                    tb_5.Properties.Add("EntityName", entityname);
                    Items.Add(tb_5);
                    ToolboxItem tb_6 = new ToolboxItem(typeof(DropDownListGallanex));
                    tb_6.DisplayName = "Drop Down";
                    tb_6.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_6.Properties.Add("EntityName", entityname);
                    Items.Add(tb_6);
                    ToolboxItem tb_8 = new ToolboxItem(typeof(FilePickerGallanex));
                    tb_8.DisplayName = "File Picker";
                    tb_8.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_8.Properties.Add("EntityName", entityname);
                    Items.Add(tb_8);
                    ToolboxItem tb_9 = new ToolboxItem(typeof(FolderPickerGallanex));
                    tb_9.DisplayName = "Folder Picker";
                    tb_9.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_9.Properties.Add("EntityName", entityname);
                    Items.Add(tb_9);
                    // Label is the one GenericControls entry without an ACTField key.
                    ToolboxItem tb_10 = new ToolboxItem(typeof(LabelGallanex));
                    tb_10.DisplayName = "Label";
                    tb_10.Properties.Add("EntityName", entityname);
                    Items.Add(tb_10);
                    ToolboxItem tb_11 = new ToolboxItem(typeof(LabelDataGallanex));
                    tb_11.DisplayName = "LabelData";
                    tb_11.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_11.Properties.Add("EntityName", entityname);
                    Items.Add(tb_11);
                    ToolboxItem tb_12 = new ToolboxItem(typeof(NumericEditBoxGallanex));
                    tb_12.DisplayName = "Numeric Edit Box";
                    tb_12.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Number");
                    tb_12.Properties.Add("EntityName", entityname);
                    Items.Add(tb_12);
                    ToolboxItem tb_13 = new ToolboxItem(typeof(NumericUpDownGallanex));
                    tb_13.DisplayName = "Numeric UpDown";
                    tb_13.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Number");
                    tb_13.Properties.Add("EntityName", entityname);
                    Items.Add(tb_13);
                    ToolboxItem tb_14 = new ToolboxItem(typeof(PictureBoxGallanex));
                    tb_14.DisplayName = "Picture";
                    tb_14.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Picture");
                    tb_14.Properties.Add("EntityName", entityname);
                    Items.Add(tb_14);
                    ToolboxItem tb_15 = new ToolboxItem(typeof(RichTextBoxGallanex));
                    tb_15.DisplayName = "Memo";
                    tb_15.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Memo");
                    tb_15.Properties.Add("EntityName", entityname);
                    Items.Add(tb_15);
                    ToolboxItem tb_16 = new ToolboxItem(typeof(TextBoxGallanex));
                    tb_16.DisplayName = "Text Box";
                    tb_16.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_16.Properties.Add("EntityName", entityname);
                    Items.Add(tb_16);
                    ToolboxItem tb_17 = new ToolboxItem(typeof(TextBoxCurrencyGallanex));
                    tb_17.DisplayName = "Text Box - Currency";
                    tb_17.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Currency");
                    tb_17.Properties.Add("EntityName", entityname);
                    Items.Add(tb_17);
                    // This entry and Auto Increment, at the top of this mode, share the type and
                    // both property values; only the display name differs.
                    ToolboxItem tb_18 = new ToolboxItem(typeof(TextBoxIncrementalGallanex));
                    tb_18.DisplayName = "Text Box - Incremental";
                    tb_18.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_18.Properties.Add("EntityName", entityname);
                    Items.Add(tb_18);
                    ToolboxItem tb_19 = new ToolboxItem(typeof(TextBoxNumericGallanex));
                    tb_19.DisplayName = "Text Box - Numeric";
                    tb_19.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Decimal");
                    tb_19.Properties.Add("EntityName", entityname);
                    Items.Add(tb_19);
                    ToolboxItem tb_20 = new ToolboxItem(typeof(TextBoxLinkedGallanex));
                    tb_20.DisplayName = "Text Box - Hot Linked";
                    tb_20.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_20.Properties.Add("EntityName", entityname);
                    Items.Add(tb_20);
                    ToolboxItem tb_21 = new ToolboxItem(typeof(TextBoxMultiLineGallanex));
                    tb_21.DisplayName = "Text Box - MultiLine";
                    tb_21.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_21.Properties.Add("EntityName", entityname);
                    Items.Add(tb_21);
                    ToolboxItem tb_22 = new ToolboxItem(typeof(TextBoxLookupGallanex));
                    tb_22.DisplayName = "Text Box - Lookup";
                    tb_22.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb_22.Properties.Add("EntityName", entityname);
                    Items.Add(tb_22);
                    break;
                // Buttons and picklist links. The fixed entries are followed by one picklist entry
                // for each custom sub-entity whose name differs from entityname, so HostFramework
                // must be non-null in this mode.
                case ToolboxType.SpecializedControls:

                    ToolboxItem saf = new ToolboxItem(typeof(ButtonAttachFileGallanex));
                    saf.DisplayName = "Button [Attach File]";
                    saf.Properties.Add("EntityName", entityname);
                    Items.Add(saf);

                    ToolboxItem sac = new ToolboxItem(typeof(ButtonActivityGallanex));
                    sac.DisplayName = "Button [Create Activity]";
                    sac.Properties.Add("EntityName", entityname);
                    Items.Add(sac);

                    ToolboxItem sch = new ToolboxItem(typeof(ButtonHistoryGallanex));
                    sch.DisplayName = "Button [Create History]";
                    sch.Properties.Add("EntityName", entityname);
                    Items.Add(sch);

                    ToolboxItem scn = new ToolboxItem(typeof(ButtonNoteGallanex));
                    scn.DisplayName = "Button [Create Note]";
                    scn.Properties.Add("EntityName", entityname);
                    Items.Add(scn);

                    ToolboxItem sok = new ToolboxItem(typeof(ButtonOKGallanex));
                    sok.DisplayName = "Button [OK]";
                    sok.Properties.Add("EntityName", entityname);
                    Items.Add(sok);

                    ToolboxItem sca = new ToolboxItem(typeof(ButtonCancelGallanex));
                    sca.DisplayName = "Button [Cancel]";
                    sca.Properties.Add("EntityName", entityname);
                    Items.Add(sca);

                    ToolboxItem breloadACT = new ToolboxItem(typeof(ButtonDynamicGallanex));
                    breloadACT.DisplayName = "Button [Run Script]";
                    breloadACT.Properties.Add("EntityName", entityname);
                    // Of the buttons, only this one carries a Tag property, which holds a line of
                    // script text.
                    breloadACT.Properties.Add("Tag", " MessageBox.Show('Hello world.')");
                    Items.Add(breloadACT);

                    // This button carries no EntityName property, unlike every other button in
                    // this mode.
                    ToolboxItem bnewcont = new ToolboxItem(typeof(ButtonNewContactGallanex));
                    bnewcont.DisplayName = "Button [New Contact]";
                    Items.Add(bnewcont);

                    ToolboxItem bInvokeDLL = new ToolboxItem(typeof(ButtonDynamicDLLGallanex));
                    bInvokeDLL.DisplayName = "Button [DLL Invoke]";
                    bInvokeDLL.Properties.Add("EntityName", entityname);
                    Items.Add(bInvokeDLL);

                    ToolboxItem bMapIt = new ToolboxItem(typeof(ButtonMapitGallanex));
                    bMapIt.DisplayName = "Button [MapIt-DriveIt]";
                    bMapIt.Properties.Add("EntityName", entityname);
                    Items.Add(bMapIt);

                    // Each of the five fixed picklist entries puts one table name under both
                    // LinkedTable and Tag. The mouse handler reads LinkedTable back only for
                    // LinkCustomTableFields entries, so these five do not feed it.
                    ToolboxItem linkContacts = new ToolboxItem(typeof(LinkContactFields));
                    linkContacts.DisplayName = "Picklist From Contacts";
                    linkContacts.Properties.Add("EntityName", entityname);
                    linkContacts.Properties.Add("LinkedTable", "Contact");
                    linkContacts.Properties.Add("Tag", "Contact");
                    Items.Add(linkContacts);

                    ToolboxItem linkCompanies = new ToolboxItem(typeof(LinkCompanyFields));
                    linkCompanies.DisplayName = "Picklist From Companies";
                    linkCompanies.Properties.Add("EntityName", entityname);
                    linkCompanies.Properties.Add("LinkedTable", "Company");
                    linkCompanies.Properties.Add("Tag", "Company");
                    Items.Add(linkCompanies);

                    ToolboxItem linkGroups = new ToolboxItem(typeof(LinkGroupFields));
                    linkGroups.DisplayName = "Picklist From Groups";
                    linkGroups.Properties.Add("EntityName", entityname);
                    linkGroups.Properties.Add("LinkedTable", "Group");
                    linkGroups.Properties.Add("Tag", "Group");
                    Items.Add(linkGroups);

                    ToolboxItem linkOpportunities = new ToolboxItem(typeof(LinkOpportunityFields));
                    linkOpportunities.DisplayName = "Picklist From Opportunities";
                    linkOpportunities.Properties.Add("EntityName", entityname);
                    linkOpportunities.Properties.Add("LinkedTable", "Opportunity");
                    linkOpportunities.Properties.Add("Tag", "Opportunity");
                    Items.Add(linkOpportunities);

                    ToolboxItem linkProducts = new ToolboxItem(typeof(LinkOpportunityProductFields));
                    linkProducts.DisplayName = "Picklist From Products";
                    linkProducts.Properties.Add("EntityName", entityname);
                    linkProducts.Properties.Add("LinkedTable", "Products");
                    linkProducts.Properties.Add("Tag", "Products");
                    Items.Add(linkProducts);

                    // Cycle through all the Custom Tables
                    Act.Framework.CustomEntities.CustomEntityDescriptor[] ED = HostFramework.CustomEntities.GetCustomSubEntities();
                    // Sub-entities arrive in the order the framework returns them. This mode does
                    // not sort, so they appear after the fixed entries in that order. A sub-entity
                    // whose name equals entityname gets no entry.
                    foreach (Act.Framework.CustomEntities.CustomEntityDescriptor cusEnt in ED)
                    {
                        if (cusEnt.Name != entityname)
                        {
                            if (cusEnt.Name != entityname)
                            {
                                ToolboxItem linkUserTable = new ToolboxItem(typeof(LinkCustomTableFields));
                                // The display name passes through Strings.ProperCase, while
                                // EntityName, LinkedTable and Tag keep the name exactly as the
                                // framework gives it. The Tag the mouse handler sets therefore
                                // uses the framework's spelling.
                                linkUserTable.DisplayName = "Picklist From " + Gallanex.Common.Utilities.Strings.ProperCase(cusEnt.Name);
                                linkUserTable.Properties.Add("EntityName", cusEnt.Name);
                                linkUserTable.Properties.Add("LinkedTable", cusEnt.Name);
                                linkUserTable.Properties.Add("Tag", cusEnt.Name);
                                Items.Add(linkUserTable);
                            }
                        }
                    }
                    break;


                // Entries for fields that do not exist yet. Each ACTField holds the
                // NeedNewACTFieldinACT! marker, and ACTFieldType holds the FieldDataType the new
                // field would have. Only Drop Down Lookup carries an EntityName in this mode.
                case ToolboxType.ACTNewFieldToolTypes:

                    ToolboxItem tb9 = new ToolboxItem(typeof(CalendarComboGallanex));
                    tb9.DisplayName = "AnnualEvent";
                    tb9.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    // ACTFieldType stores the enum value itself, not its name, so code reading
                    // Properties gets a FieldDataType.
                    tb9.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.AnnualEvent);
                    Items.Add(tb9);

                    ToolboxItem tbChar = new ToolboxItem(typeof(TextBoxGallanex));
                    tbChar.DisplayName = "Character";
                    tbChar.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbChar.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Char);
                    Items.Add(tbChar);

                    ToolboxItem tbCurr = new ToolboxItem(typeof(TextBoxCurrencyGallanex));
                    tbCurr.DisplayName = "Currency";
                    tbCurr.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbCurr.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Currency);
                    Items.Add(tbCurr);

                    ToolboxItem tbCCom = new ToolboxItem(typeof(CalendarComboGallanex));
                    tbCCom.DisplayName = "Date";
                    tbCCom.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbCCom.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Date);
                    Items.Add(tbCCom);

                    // Drop Down and Character both request a Char field; they differ only in the
                    // control type.
                    ToolboxItem tbCB = new ToolboxItem(typeof(DropDownListGallanex));
                    tbCB.DisplayName = "Drop Down";
                    tbCB.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbCB.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Char);
                    Items.Add(tbCB);



                    // Integer and Number are the same pairing of TextBoxNumericGallanex with
                    // FieldDataType.Long under two names.
                    ToolboxItem tbNum = new ToolboxItem(typeof(TextBoxNumericGallanex));
                    tbNum.DisplayName = "Integer";
                    tbNum.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbNum.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Long);
                    Items.Add(tbNum);

                    ToolboxItem tbDec = new ToolboxItem(typeof(TextBoxDecimalGallanex));
                    tbDec.DisplayName = "Decimal";
                    tbDec.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbDec.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Decimal);
                    Items.Add(tbDec);

                    // Drop Down Lookup is the exception in this mode. It uses the FieldSelector
                    // placeholder and an EntityName instead of a new-field marker and a field
                    // type, matching the GenericControls entries.
                    ToolboxItem tb6 = new ToolboxItem(typeof(DropDownListLookupGallanex));
                    tb6.DisplayName = "Drop Down Lookup";
                    tb6.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
                    tb6.Properties.Add("EntityName", entityname);
                    Items.Add(tb6);

                    ToolboxItem tbEmail = new ToolboxItem(typeof(TextBoxLinkedGallanex));
                    tbEmail.DisplayName = "Email";
                    tbEmail.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbEmail.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Email);
                    Items.Add(tbEmail);

                    ToolboxItem tbICaps = new ToolboxItem(typeof(TextBoxGallanex));
                    tbICaps.DisplayName = "InitialCaps";
                    tbICaps.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbICaps.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.InitialCaps);
                    Items.Add(tbICaps);

                    ToolboxItem tbLower = new ToolboxItem(typeof(TextBoxGallanex));
                    tbLower.DisplayName = "Lowercase";
                    tbLower.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbLower.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Lowercase);
                    Items.Add(tbLower);

                    ToolboxItem tbMemo = new ToolboxItem(typeof(RichTextBoxGallanex));
                    tbMemo.DisplayName = "Memo";
                    tbMemo.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbMemo.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Memo);
                    Items.Add(tbMemo);

                    ToolboxItem tbCCom2 = new ToolboxItem(typeof(TextBoxNumericGallanex));
                    tbCCom2.DisplayName = "Number";
                    tbCCom2.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbCCom2.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Long);
                    Items.Add(tbCCom2);

                    ToolboxItem tbPhone = new ToolboxItem(typeof(TextBoxGallanex));
                    tbPhone.DisplayName = "Phone";
                    tbPhone.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbPhone.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Phone);
                    Items.Add(tbPhone);

                    ToolboxItem tbPic = new ToolboxItem(typeof(PictureBoxGallanex));
                    tbPic.DisplayName = "Picture";
                    tbPic.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbPic.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Picture);
                    Items.Add(tbPic);

                    ToolboxItem tbUCase = new ToolboxItem(typeof(TextBoxGallanex));
                    tbUCase.DisplayName = "Uppercase";
                    tbUCase.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbUCase.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Uppercase);
                    Items.Add(tbUCase);

                    ToolboxItem tbCCom4 = new ToolboxItem(typeof(TextBoxLinkedGallanex));
                    tbCCom4.DisplayName = "Url";
                    tbCCom4.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tbCCom4.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Link);
                    Items.Add(tbCCom4);

                    ToolboxItem tkCheck = new ToolboxItem(typeof(CheckBoxGallanex));
                    tkCheck.DisplayName = "YesNo";
                    tkCheck.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
                    tkCheck.Properties.Add("ACTFieldType", Act.Framework.Database.FieldDataType.Bool);
                    Items.Add(tkCheck);
                    break;
                // Attached-to list controls. ALL Entities and Contacts share the ACTField value
                // CONTACTS but are different control types. The single-line entries store their
                // table under ACTTable instead of ACTField. The mode ends with Sort, so the
                // pointer and the other entries appear in display-name order.
                case ToolboxType.ACTCustomToolTypes:

                    ToolboxItem tbCCom5 = new ToolboxItem(typeof(AttachedToList));
                    tbCCom5.DisplayName = "ALL Entities";
                    tbCCom5.Properties.Add("ACTField", "CONTACTS");
                    Items.Add(tbCCom5);

                    ToolboxItem tbCCom6 = new ToolboxItem(typeof(AttachedToContacts));
                    tbCCom6.DisplayName = "Contacts";
                    tbCCom6.Properties.Add("ACTField", "CONTACTS");
                    Items.Add(tbCCom6);

                    ToolboxItem tbCCom7 = new ToolboxItem(typeof(AttachedToCompanies));
                    tbCCom7.DisplayName = "Companies";
                    tbCCom7.Properties.Add("ACTField", "COMPANY");
                    Items.Add(tbCCom7);

                    ToolboxItem tbCCom8 = new ToolboxItem(typeof(AttachedToGroups));
                    tbCCom8.DisplayName = "Groups";
                    tbCCom8.Properties.Add("ACTField", "GROUPS");
                    Items.Add(tbCCom8);

                    ToolboxItem tbCCom9 = new ToolboxItem(typeof(AttachedToOpportunities));
                    tbCCom9.DisplayName = "Opportunities";
                    tbCCom9.Properties.Add("ACTField", "TBL_OPPORTUNITY");
                    Items.Add(tbCCom9);

                    ToolboxItem tbCCom10 = new ToolboxItem(typeof(AttachedToUsers));
                    tbCCom10.DisplayName = "Users";
                    tbCCom10.Properties.Add("ACTField", "USERS");
                    Items.Add(tbCCom10);

                    ToolboxItem tbCCom11 = new ToolboxItem(typeof(AttachedToTextContact));
                    tbCCom11.DisplayName = "Single Line Contacts";
                    tbCCom11.Properties.Add("ACTTable", "Contact");
                    Items.Add(tbCCom11);

                    ToolboxItem tbCCom12 = new ToolboxItem(typeof(AttachedToTextCompany));
                    tbCCom12.DisplayName = "Single Line Companies";
                    tbCCom12.Properties.Add("ACTTable", "Company");
                    Items.Add(tbCCom12);

                    ToolboxItem tbCCom13 = new ToolboxItem(typeof(AttachedToTextGroup));
                    tbCCom13.DisplayName = "Single Line Groups";
                    tbCCom13.Properties.Add("ACTTable", "Group");
                    Items.Add(tbCCom13);

                    ToolboxItem tbCCom14 = new ToolboxItem(typeof(AttachedToTextOpportunity));
                    tbCCom14.DisplayName = "Single Line Opportunities";
                    tbCCom14.Properties.Add("ACTTable", "Opportunity");
                    Items.Add(tbCCom14);

                    ToolboxItem tbCCom15 = new ToolboxItem(typeof(AttachedToTextCustomTable));
                    tbCCom15.DisplayName = "Single Line Custom Parent";
                    tbCCom15.Properties.Add("ACTTable", "Custom Parent");
                    Items.Add(tbCCom15);
                    this.Sort();
                    break;
                // These modes add framework types through AddItem, which takes both name and icon
                // from the type. If a type's icon cannot be read, AddItem throws and so does this
                // method, leaving the entries added before that type in the list.
                case ToolboxType.componentsToolTypes:
                    AddItem(typeof(System.IO.FileSystemWatcher));
                    AddItem(typeof(System.Diagnostics.Process));
                    AddItem(typeof(System.Timers.Timer));
                    break;
                case ToolboxType.dataToolTypes:
                    AddItem(typeof(System.Data.OleDb.OleDbCommandBuilder));
                    AddItem(typeof(System.Data.OleDb.OleDbConnection));
                    AddItem(typeof(System.Data.SqlClient.SqlCommandBuilder));
                    AddItem(typeof(System.Data.SqlClient.SqlConnection));
                    break;
                case ToolboxType.userControlsToolTypes:
                    AddItem(typeof(System.Windows.Forms.UserControl));
                    break;
                // One cascade panel per parent entity. All are PanelCascadeGallanex and are told
                // apart only by their ACTField value; each also carries the entityname passed in.
                case ToolboxType.windowsFormsCascadeTypes:

                    ToolboxItem tbiCascaContact = new ToolboxItem(typeof(PanelCascadeGallanex));
                    tbiCascaContact.DisplayName = "Cascade from Contacts";
                    tbiCascaContact.Properties.Add("ACTField", "Contact");
                    tbiCascaContact.Properties.Add("EntityName", entityname);
                    Items.Add(tbiCascaContact);

                    ToolboxItem tbiCascaCompany = new ToolboxItem(typeof(PanelCascadeGallanex));
                    tbiCascaCompany.DisplayName = "Cascade from Companies";
                    tbiCascaCompany.Properties.Add("ACTField", "Company!");
                    tbiCascaCompany.Properties.Add("EntityName", entityname);
                    Items.Add(tbiCascaCompany);

                    ToolboxItem tbiCascaGroup = new ToolboxItem(typeof(PanelCascadeGallanex));
                    tbiCascaGroup.DisplayName = "Cascade from Groups";
                    tbiCascaGroup.Properties.Add("ACTField", "Group");
                    tbiCascaGroup.Properties.Add("EntityName", entityname);
                    Items.Add(tbiCascaGroup);

                    ToolboxItem tbiCascaOpp = new ToolboxItem(typeof(PanelCascadeGallanex));
                    tbiCascaOpp.DisplayName = "Cascade from Opportunities";
                    tbiCascaOpp.Properties.Add("ACTField", "Opportunity");
                    tbiCascaOpp.Properties.Add("EntityName", entityname);
                    Items.Add(tbiCascaOpp);

                    Act.Framework.CustomEntities.CustomEntityDescriptor[] ED2 = HostFramework.CustomEntities.GetCustomSubEntities();
                    foreach (Act.Framework.CustomEntities.CustomEntityDescriptor cusEnt in ED2)
                    {
                        // Three named sub-entities from ACTData are left out, and so is entityname
                        // itself. The tests use the non-short-circuit & operator, so all three
                        // comparisons run, with the same result && would give.
                        if (cusEnt.Name != Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY &
                            cusEnt.Name != Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME &
                            cusEnt.Name != Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED)
                        {
                            if (cusEnt.Name != entityname)
                            {

                                ToolboxItem tbiCascaCusTable = new ToolboxItem(typeof(PanelCascadeGallanex));
                                // Unlike the SpecializedControls picklists, the name is shown as
                                // the framework gives it, without ProperCase.
                                tbiCascaCusTable.DisplayName = "Cascade from " + cusEnt.Name;
                                tbiCascaCusTable.Properties.Add("ACTField", cusEnt.Name);
                                tbiCascaCusTable.Properties.Add("EntityName", entityname);
                                Items.Add(tbiCascaCusTable);
                            }
                        }
                    }
                    // The cascade entries, pointer included, are then put in display-name order.
                    this.Sort();
                    break;
                // Four container controls, each with EntityName. This mode does not sort, so they
                // appear in the order written.
                case ToolboxType.windowsFormsContainerTypes:

                    ToolboxItem tbiCGroupBoxD = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.GroupBoxDotNetGallanex));
                    tbiCGroupBoxD.DisplayName = "Group Box";
                    tbiCGroupBoxD.Properties.Add("EntityName", entityname);
                    Items.Add(tbiCGroupBoxD);

                    ToolboxItem tbPTotalD = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.PanelTotalGallanex));
                    tbPTotalD.DisplayName = "Panel with Total Footer";
                    tbPTotalD.Properties.Add("EntityName", entityname);
                    Items.Add(tbPTotalD);

                    ToolboxItem tbPanelD = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.PanelGallanex));
                    tbPanelD.DisplayName = "Panel";
                    tbPanelD.Properties.Add("EntityName", entityname);
                    Items.Add(tbPanelD);

                    ToolboxItem tbTabControlD = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.TabControlGallanex));
                    tbTabControlD.Properties.Add("EntityName", entityname);
                    tbTabControlD.DisplayName = "Tab Control";
                    Items.Add(tbTabControlD);

                    break;
                // Standard Windows Forms controls and components, each added through AddItem.
                // Order is as written, because this mode does not sort.
                case ToolboxType.windowsFormsToolTypes:
                    AddItem(typeof(System.Windows.Forms.PropertyGrid));
                    AddItem(typeof(System.Windows.Forms.Label));
                    AddItem(typeof(System.Windows.Forms.LinkLabel));
                    AddItem(typeof(System.Windows.Forms.Button));
                    AddItem(typeof(System.Windows.Forms.TextBox));
                    AddItem(typeof(System.Windows.Forms.CheckBox));
                    AddItem(typeof(System.Windows.Forms.RadioButton));
                    AddItem(typeof(System.Windows.Forms.GroupBox));
                    AddItem(typeof(System.Windows.Forms.PictureBox));
                    AddItem(typeof(System.Windows.Forms.Panel));
                    AddItem(typeof(System.Windows.Forms.DataGrid));
                    AddItem(typeof(System.Windows.Forms.ListBox));
                    AddItem(typeof(System.Windows.Forms.CheckedListBox));
                    AddItem(typeof(System.Windows.Forms.ComboBox));
                    AddItem(typeof(System.Windows.Forms.ListView));
                    AddItem(typeof(System.Windows.Forms.TreeView));
                    AddItem(typeof(System.Windows.Forms.TabControl));
                    AddItem(typeof(System.Windows.Forms.DateTimePicker));
                    AddItem(typeof(System.Windows.Forms.MonthCalendar));
                    AddItem(typeof(System.Windows.Forms.HScrollBar));
                    AddItem(typeof(System.Windows.Forms.VScrollBar));
                    AddItem(typeof(System.Windows.Forms.Splitter));
                    AddItem(typeof(System.Windows.Forms.Timer));
                    AddItem(typeof(System.Windows.Forms.DomainUpDown));
                    AddItem(typeof(System.Windows.Forms.NumericUpDown));
                    AddItem(typeof(System.Windows.Forms.TrackBar));
                    AddItem(typeof(System.Windows.Forms.ImageList));
                    AddItem(typeof(System.Windows.Forms.ProgressBar));
                    AddItem(typeof(System.Windows.Forms.HelpProvider));
                    AddItem(typeof(System.Windows.Forms.ToolTip));
                    AddItem(typeof(System.Windows.Forms.ToolBar));
                    AddItem(typeof(System.Windows.Forms.RichTextBox));
                    AddItem(typeof(System.Windows.Forms.StatusBar));
                    AddItem(typeof(System.Windows.Forms.UserControl));
                    AddItem(typeof(System.Windows.Forms.NotifyIcon));
                    AddItem(typeof(System.Windows.Forms.ErrorProvider));
                    break;
                case ToolboxType.windowsFormsDialogs:
                    AddItem(typeof(System.Windows.Forms.OpenFileDialog));
                    AddItem(typeof(System.Windows.Forms.SaveFileDialog));
                    AddItem(typeof(System.Windows.Forms.FontDialog));
                    AddItem(typeof(System.Windows.Forms.ColorDialog));
                    break;
                case ToolboxType.windowsFormsPrinting:
                    AddItem(typeof(System.Windows.Forms.PrintDialog));
                    AddItem(typeof(System.Windows.Forms.PrintPreviewControl));
                    AddItem(typeof(System.Windows.Forms.PrintPreviewDialog));
                    AddItem(typeof(System.Drawing.Printing.PrintDocument));
                    AddItem(typeof(System.Windows.Forms.PageSetupDialog));
                    break;
                case ToolboxType.windowsFormsCustomTypes:
                    AddItem(typeof(PanelGallanex));
                    AddItem(typeof(GroupBoxGallanex));
                    AddItem(typeof(SplitContainerGallanex));
                    AddItem(typeof(TabControlGallanex));
                    break;
                // A mode value not listed above yields the pointer and a single TextBoxGallanex
                // entry.
                default:
                    AddItem(typeof(TextBoxGallanex));
                    break;
            }
        }

        /// <summary>
        /// Adds one entry for a type. It replaces the bitmap set by the ToolboxItem constructor
        /// with the image that the type's ToolboxBitmapAttribute returns for that type. Exceptions
        /// are rethrown to the caller, so an entry is added only when both steps succeed.
        /// </summary>
        public void AddItem(Type type)
        {
            try
            {
                ToolboxItem item = new ToolboxItem(type);
                // The attribute is read through TypeDescriptor, so attributes supplied by
                // type-description providers count as well as those declared on the class.
                System.Drawing.ToolboxBitmapAttribute tba = (System.Drawing.ToolboxBitmapAttribute)System.ComponentModel.TypeDescriptor.GetAttributes(type)[typeof(System.Drawing.ToolboxBitmapAttribute)];
                item.Bitmap = (Bitmap)tba.GetImage(type);
                this.Items.Add(item);
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Fills the list with attached-to controls: activities, the list variants and the
        /// single-line variants. It then adds one AttachedToCustomTable entry per custom sub-entity
        /// and sorts the whole list by display name. HostFramework must be non-null. Neither
        /// argument is stored, so RefreshToolboxItemsACTFields does not rebuild this set.
        /// </summary>
        public void AddToolboxItemsCustomControls(ActFramework HostFramework, string entityname)
        {
            // The clear runs before the try, so a later failure leaves an emptied list holding
            // whatever was added before it.
            this.Items.Clear();
            try
            {


                pointer = new ToolboxItem();
                pointer.DisplayName = "<Pointer>";
                pointer.Bitmap = new Bitmap(16, 16);
                this.Items.Add(pointer);

                // The Activities entry appears only in this set. The ACTCustomToolTypes mode of
                // AddToolboxItems lists the other fixed entries here with the same properties.
                ToolboxItem tbiActivityD = new ToolboxItem(typeof(AttachedToActivity));
                tbiActivityD.DisplayName = "Activities";
                tbiActivityD.Properties.Add("ACTField", "TBL_ACTIVITES");
                Items.Add(tbiActivityD);

                ToolboxItem tbiAll = new ToolboxItem(typeof(AttachedToList));
                tbiAll.DisplayName = "ALL Entities";
                tbiAll.Properties.Add("ACTField", "CONTACTS");
                Items.Add(tbiAll);

                ToolboxItem tbiContact = new ToolboxItem(typeof(AttachedToContacts));
                tbiContact.DisplayName = "Contacts";
                tbiContact.Properties.Add("ACTField", "CONTACTS");
                Items.Add(tbiContact);

                ToolboxItem tbiCompany = new ToolboxItem(typeof(AttachedToCompanies));
                tbiCompany.DisplayName = "Companies";
                tbiCompany.Properties.Add("ACTField", "COMPANY");
                Items.Add(tbiCompany);

                ToolboxItem tbiGroup = new ToolboxItem(typeof(AttachedToGroups));
                tbiGroup.DisplayName = "Groups";
                tbiGroup.Properties.Add("ACTField", "GROUPS");
                Items.Add(tbiGroup);

                ToolboxItem tbiOpp = new ToolboxItem(typeof(AttachedToOpportunities));
                tbiOpp.DisplayName = "Opportunities";
                tbiOpp.Properties.Add("ACTField", "TBL_OPPORTUNITY");
                Items.Add(tbiOpp);

                ToolboxItem tbiUser = new ToolboxItem(typeof(AttachedToUsers));
                tbiUser.DisplayName = "Users";
                tbiUser.Properties.Add("ACTField", "USERS");
                Items.Add(tbiUser);

                ToolboxItem tbiAttachedToTextContact = new ToolboxItem(typeof(AttachedToTextContact));
                tbiAttachedToTextContact.DisplayName = "Single Line Contacts";
                tbiAttachedToTextContact.Properties.Add("ACTTable", "Contact");
                Items.Add(tbiAttachedToTextContact);

                ToolboxItem tbiAttachedToTextCompany = new ToolboxItem(typeof(AttachedToTextCompany));
                tbiAttachedToTextCompany.DisplayName = "Single Line Companies";
                tbiAttachedToTextCompany.Properties.Add("ACTTable", "Company");
                Items.Add(tbiAttachedToTextCompany);

                ToolboxItem tbiAttachedToText = new ToolboxItem(typeof(AttachedToTextGroup));
                tbiAttachedToText.DisplayName = "Single Line Groups";
                tbiAttachedToText.Properties.Add("ACTTable", "Group");
                Items.Add(tbiAttachedToText);

                ToolboxItem tbiAttachedToTextOpportunity = new ToolboxItem(typeof(AttachedToTextOpportunity));
                tbiAttachedToTextOpportunity.DisplayName = "Single Line Opportunities";
                tbiAttachedToTextOpportunity.Properties.Add("ACTTable", "Opportunity");
                Items.Add(tbiAttachedToTextOpportunity);

                ToolboxItem tbiAttachedToTextCustomTable = new ToolboxItem(typeof(AttachedToTextCustomTable));
                tbiAttachedToTextCustomTable.DisplayName = "Single Line Custom Parent";
                tbiAttachedToTextCustomTable.Properties.Add("ACTTable", "Custom Parent");
                Items.Add(tbiAttachedToTextCustomTable);

                // Cycle through all the Sub Custom Tables
                foreach (Act.Framework.CustomEntities.CustomEntityDescriptor cusEnt in HostFramework.CustomEntities.GetCustomSubEntities())
                {
                    // A sub-entity named like entityname is skipped; every other one gets one
                    // entry.
                    if (cusEnt.Name != entityname)
                    {
                        if (cusEnt.Name != entityname)
                        {
                            ToolboxItem tbiAttachedToCustomTable = new ToolboxItem(typeof(AttachedToCustomTable));
                            // The display name is proper-cased, while ACTCustomTable keeps the
                            // exact name, which the mouse handler copies into the root Form's Tag.
                            tbiAttachedToCustomTable.DisplayName = Strings.ProperCase(cusEnt.Name);
                            tbiAttachedToCustomTable.Properties.Add("ACTCustomTable", cusEnt.Name);
                            Items.Add(tbiAttachedToCustomTable);
                        }
                    }
                }

                // Sorting places the custom tables among the fixed entries by display name.
                this.Sort();
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Removes the selected entry. It does nothing until AddToolboxItemsACTFields has stored an
        /// entity name and a framework, and nothing when ToolboxName is null. With no selection
        /// (-1) no entry is removed.
        /// </summary>
        public void RemoveToolboxItem(string ToolboxName)
        {
            if (entityname == null)
                return;
            if (HostFramework == null)
                return;
            if (ToolboxName == null)
                return;

            if (SelectedIndex != -1)
            {
                Items.RemoveAt(SelectedIndex);
            }
        }

        /// <summary>
        /// Rebuilds the field list from the entity name and framework stored by the last
        /// AddToolboxItemsACTFields call; before that call it does nothing. The rebuild repeats the
        /// on-surface checks, so fields whose controls were placed since then drop out and fields
        /// whose controls were removed come back.
        /// </summary>
        public void RefreshToolboxItemsACTFields()
        {
            if (entityname == null)
                return;
            if (HostFramework == null)
                return;

            AddToolboxItemsACTFields(HostFramework, entityname);
        }

        /// <summary>
        /// Lists the fields of one entity as ready-made controls. It may add a top-toolbar entry,
        /// then adds the pointer, then one entry per field of the entity, with the control type
        /// chosen from the field's data type. Fields already bound to a placed control, and fields
        /// with one of six reserved aliases, are skipped. The extended activity entity also gets a
        /// fixed set of activity entries, and the whole list is then sorted. DesignerHost and
        /// HostFramework must be non-null.
        /// </summary>
        public void AddToolboxItemsACTFields(
            Act.Framework.ActFramework HostFramework,
            string entityname)
        {
            // Both values are stored before anything that can throw, so
            // RefreshToolboxItemsACTFields and RemoveToolboxItem see them even if the fill fails.
            this.entityname = entityname;
            this.HostFramework = HostFramework;

            Items.Clear();

            try
            {

                // Search through the coponents check for the local top toolbar
                bool blnFoundTopToolbar = false;
                // Components are matched with GetType() ==, so only components of exactly this
                // type count; a placed subclass would not hide the entry.
                Type tVal = typeof(Gallanex.Common.Classes.usrPanelNavBarV2);
                foreach (object obj in DesignerHost.Container.Components)
                {
                    System.ComponentModel.IComponent io = obj as System.ComponentModel.IComponent;

                    if (io != null)
                    {
                        // Is the Local Toolbar on the design surface?
                        if (tVal == io.GetType())
                        {
                            blnFoundTopToolbar = true;
                        }
                    }
                }
                // The toolbar entry is offered only while none is on the surface.
                if (blnFoundTopToolbar == false)
                {
                    ToolboxItem tbiTopNav = new ToolboxItem(tVal);
                    tbiTopNav.DisplayName = "<Top Toolbar>";
                    Items.Add(tbiTopNav);
                }


                // This pointer's display name starts with a space, unlike the pointer in the other
                // two fill methods. Its position after the final sort follows from that name.
                pointer = new ToolboxItem();
                pointer.DisplayName = " <Pointer>";
                pointer.Bitmap = new Bitmap(16, 16);
                this.Items.Add(pointer);


                // The entity name is matched with exact, case-sensitive strings. Any name that
                // does not match "CONTACT", "CONTACT_NEW" or "PRODUCT_SERVICE", including "COMPANY", "GROUP" and
                // "OPPORTUNITY", ends up either in the empty branch or in the custom-entity
                // branch.
                switch (entityname)
                {
                    #region Contacts
                    case "CONTACT":
                    case "CONTACT_NEW":

                        // For each contact field: choose a control type from the data type, build
                        // an entry keyed by alias or display name, check the surface for a control
                        // already bound to that key, drop reserved aliases, then add what remains.
                        foreach (Act.Framework.Contacts.ContactFieldDescriptor cFD in HostFramework.Contacts.GetContactFieldDescriptors())
                        {
                            // TextBoxGallanex is only the starting value; every path through the
                            // switch below assigns a type.
                            System.Type tVal2 = typeof(TextBoxGallanex);
                            // Maps the field's data type to the control type that will be created
                            // for it. Char, Currency, Decimal and Long switch to a combo-style
                            // control when the field has a pick list. Types not listed here fall
                            // back to TextBoxGallanex.
                            switch (cFD.ACTFieldType)
                            {
                                // Annual events get the calendar combo, like dates. Short fields
                                // go straight to the numeric text box without the pick-list test
                                // used for Long.
                                case FieldDataType.AnnualEvent:
                                    tVal2 = typeof(CalendarComboGallanex);
                                    break;
                                case FieldDataType.Short:
                                    tVal2 = typeof(TextBoxNumericGallanex);
                                    break;
                                case FieldDataType.Char:
                                    // Char fields with a pick list become a combo box. Without
                                    // one, the field's text decides between a users drop-down and
                                    // a plain text box.
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                    {
                                        tVal2 = typeof(ComboBoxGallanex);
                                    }
                                    else
                                    {
                                        // The descriptor's ToString text is compared exactly. Only
                                        // fields that report Record Creator, Last Edited By or
                                        // Record Manager get the users drop-down; any other
                                        // spelling or casing falls to the text box.
                                        switch (cFD.ToString())
                                        {
                                            case "Record Creator":
                                            case "Last Edited By":
                                            case "Record Manager":
                                                tVal2 = typeof(ACTUsersDropDown);
                                                break;
                                            default:
                                                tVal2 = typeof(TextBoxGallanex);
                                                break;
                                        }
                                    }
                                    break;
                                case FieldDataType.Currency:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexCurrency);
                                    else
                                        tVal2 = typeof(TextBoxCurrencyGallanex);
                                    break;
                                // Date, DateTime and Time fields all share the calendar combo.
                                case FieldDataType.Date:
                                case FieldDataType.DateTime:
                                case FieldDataType.Time:
                                    tVal2 = typeof(CalendarComboGallanex);
                                    break;
                                // A Decimal field with a pick list gets ComboBoxGallanexCurrency,
                                // the same type as a Currency field with one; without a pick list
                                // it gets TextBoxDecimalGallanex.
                                case FieldDataType.Decimal:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexCurrency);
                                    else
                                        tVal2 = typeof(TextBoxDecimalGallanex);
                                    break;
                                // Email and Link fields share TextBoxLinkedGallanex.
                                case FieldDataType.Email:
                                case FieldDataType.Link:
                                    tVal2 = typeof(TextBoxLinkedGallanex);
                                    break;
                                case FieldDataType.Memo:
                                    tVal2 = typeof(RichTextBoxGallanex);
                                    break;
                                case FieldDataType.Long:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexNumber);
                                    else
                                        tVal2 = typeof(TextBoxNumericGallanex);
                                    break;
                                case FieldDataType.Picture:
                                    tVal2 = typeof(PictureBoxGallanex);
                                    break;
                                case FieldDataType.Bool:
                                    tVal2 = typeof(CheckBoxGallanex);
                                    break;
                                case FieldDataType.InitialCaps:
                                case FieldDataType.Lowercase:
                                case FieldDataType.Uppercase:
                                case FieldDataType.Phone:
                                default:
                                    tVal2 = typeof(TextBoxGallanex);
                                    break;
                            }
                            #region "color"
                            // The ColorInList test runs after the switch, so it overrides whatever
                            // type the data type chose.
                            if (cFD.Alias == "ColorInList") tVal2 = typeof(ColorButtonGallanex);
                            #endregion
                            ToolboxItem tbiE = new ToolboxItem(tVal2);
                            // The cast to MutableEntityFieldDescriptor supplies DisplayName. A
                            // descriptor of another type would throw, and the rethrow below would
                            // end the fill.
                            tbiE.DisplayName = ((MutableEntityFieldDescriptor)cFD).DisplayName;
                            // The alias, when present, becomes the entry's ACTField; otherwise the
                            // display name does. Example: a field with no alias and display name
                            // Referred By gets ACTField Referred By.
                            if (cFD.Alias != null)
                            {
                                tbiE.Properties.Add("ACTField", cFD.Alias);
                            }
                            else
                            {
                                tbiE.Properties.Add("ACTField", ((MutableEntityFieldDescriptor)cFD).DisplayName);
                            }


                            // Check if field is already on surface
                            bool blnFound2 = false;
                            // Each component exposing an ACTField property is compared with the
                            // key chosen above, ignoring case through ToUpper. Components without
                            // the property, or with a null value, are ignored. This loop keeps
                            // scanning after a match, which gives the same result as stopping.
                            foreach (object obj in DesignerHost.Container.Components)
                            {
                                System.ComponentModel.IComponent io = obj as System.ComponentModel.IComponent;

                                if (io != null)
                                {
                                    // Uniq Act field
                                    if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"] != null)
                                    {
                                        // Example: alias ID_Status and a placed control with
                                        // ACTField id_status match, because both become ID_STATUS.
                                        if (((MutableEntityFieldDescriptor)cFD).Alias != null)
                                        {
                                            if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io) != null)
                                            {
                                                if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io).ToString().ToUpper() ==
                                                ((MutableEntityFieldDescriptor)cFD).Alias.ToString().ToUpper())
                                                {
                                                    blnFound2 = true;
                                                }
                                            }
                                        }
                                        else
                                        {
                                            if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io) != null)
                                            {
                                                if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io).ToString().ToUpper() ==
                                                ((MutableEntityFieldDescriptor)cFD).DisplayName.ToString().ToUpper())
                                                {
                                                    blnFound2 = true;
                                                }
                                            }
                                        }
                                    }
                                }
                            }

                            // R D-BASE
                            string strTest = ((MutableEntityFieldDescriptor)cFD).Alias;
                            // Fields whose alias is one of these six names are never listed,
                            // whether or not a control uses them. A null alias matches no case and
                            // changes nothing.
                            switch (strTest)
                            {
                                case "ColorInList":
                                    blnFound2 = true;
                                    break;
                                case "PositionInList":
                                    blnFound2 = true;
                                    break;
                                case "ParentEntityID":
                                    blnFound2 = true;
                                    break;
                                case "ParentEntityName":
                                    blnFound2 = true;
                                    break;
                                case "ChildEntityID":
                                    blnFound2 = true;
                                    break;
                                case "ChildEntityName":
                                    blnFound2 = true;
                                    break;
                            }

                            // Only fields that are neither on the surface nor reserved are added.
                            if (blnFound2 == false)
                            {
                                Items.Add(tbiE);
                            }
                        }
                        break;
                    #endregion
                    #region Company, Group, Opportunities
                    // This branch adds nothing for these entity names.
                    case "COMPANY":
                    case "GROUP":
                    case "OPPORTUNITY":
                    case "COMPANY_NEW":
                    case "GROUP_NEW":
                    case "OPPORTUNITY_NEW":

                        break;
                    #endregion
                    #region Products
                    // Product fields come from the opportunity product manager and go through the
                    // same type mapping as contact fields.
                    case "PRODUCT_SERVICE":
                        foreach (Act.Framework.MutableEntities.MutableEntityFieldDescriptor m in HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors())
                        {
                            // Each descriptor is cast to CustomEntityFieldDescriptor. One of
                            // another type throws, and the rethrow ends the fill with the list
                            // unsorted.
                            Act.Framework.CustomEntities.CustomEntityFieldDescriptor cFD = (Act.Framework.CustomEntities.CustomEntityFieldDescriptor)m;
                            System.Type tVal2 = typeof(TextBoxGallanex);
                            switch (cFD.ACTFieldType)
                            {
                                case FieldDataType.AnnualEvent:
                                    tVal2 = typeof(CalendarComboGallanex);
                                    break;
                                case FieldDataType.Short:
                                    tVal2 = typeof(TextBoxNumericGallanex);
                                    break;
                                case FieldDataType.Char:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                    {
                                        tVal2 = typeof(ComboBoxGallanex);
                                    }
                                    else
                                    {
                                        switch (cFD.ToString())
                                        {
                                            case "Record Creator":
                                            case "Last Edited By":
                                            case "Record Manager":
                                                tVal2 = typeof(ACTUsersDropDown);
                                                break;
                                            default:
                                                tVal2 = typeof(TextBoxGallanex);
                                                break;
                                        }
                                    }
                                    break;
                                case FieldDataType.Currency:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexCurrency);
                                    else
                                        tVal2 = typeof(TextBoxCurrencyGallanex);
                                    break;
                                case FieldDataType.Date:
                                case FieldDataType.DateTime:
                                case FieldDataType.Time:
                                    tVal2 = typeof(CalendarComboGallanex);
                                    break;
                                case FieldDataType.Decimal:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexCurrency);
                                    else
                                        tVal2 = typeof(TextBoxDecimalGallanex);
                                    break;
                                case FieldDataType.Email:
                                case FieldDataType.Link:
                                    tVal2 = typeof(TextBoxLinkedGallanex);
                                    break;
                                case FieldDataType.Memo:
                                    tVal2 = typeof(RichTextBoxGallanex);
                                    break;
                                case FieldDataType.Long:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexNumber);
                                    else
                                        tVal2 = typeof(TextBoxNumericGallanex);
                                    break;
                                case FieldDataType.Picture:
                                    tVal2 = typeof(PictureBoxGallanex);
                                    break;
                                case FieldDataType.Bool:
                                    tVal2 = typeof(CheckBoxGallanex);
                                    break;
                                case FieldDataType.InitialCaps:
                                case FieldDataType.Lowercase:
                                case FieldDataType.Uppercase:
                                case FieldDataType.Phone:
                                default:
                                    tVal2 = typeof(TextBoxGallanex);
                                    break;
                            }
                            // Color
                            if (cFD.Alias == "ColorInList") tVal2 = typeof(ColorButtonGallanex);
                            ToolboxItem tbiE = new ToolboxItem(tVal2);
                            tbiE.DisplayName = cFD.DisplayName;
                            // Product fields are always keyed by display name, even when an alias
                            // exists. The duplicate check below compares against the display name
                            // as well as the alias, which the quick properties store.
                            tbiE.Properties.Add("ACTField", cFD.DisplayName);


                            // Check if field is already on surface
                            bool blnFound2 = false;
                            // Here a match on either the alias or the display name counts. The
                            // break leaves only this component loop and moves on to the
                            // reserved-alias test.
                            foreach (object obj in DesignerHost.Container.Components)
                            {
                                System.ComponentModel.IComponent io = obj as System.ComponentModel.IComponent;

                                if (io != null)
                                {
                                    // Uniq Act field
                                    if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"] != null)
                                    {
                                        if (((MutableEntityFieldDescriptor)cFD).Alias != null)
                                        {
                                            if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io) != null)
                                            {
                                                if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io).ToString().ToUpper() ==
                                                ((MutableEntityFieldDescriptor)cFD).Alias.ToString().ToUpper() ||
                                                System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io).ToString().ToUpper() ==
                                                ((MutableEntityFieldDescriptor)cFD).DisplayName.ToString().ToUpper())
                                                {
                                                    blnFound2 = true;
                                                    break;
                                                }
                                            }
                                        }
                                        else
                                        {
                                            if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io) != null)
                                            {
                                                if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io).ToString().ToUpper() ==
                                                ((MutableEntityFieldDescriptor)cFD).DisplayName.ToString().ToUpper())
                                                {
                                                    blnFound2 = true;
                                                    break;
                                                }
                                            }
                                        }
                                    }
                                }
                            }

                            // R D-BASE
                            string strTest = ((MutableEntityFieldDescriptor)cFD).Alias;
                            switch (strTest)
                            {
                                case "ColorInList":
                                    blnFound2 = true;
                                    break;
                                case "PositionInList":
                                    blnFound2 = true;
                                    break;
                                case "ParentEntityID":
                                    blnFound2 = true;
                                    break;
                                case "ParentEntityName":
                                    blnFound2 = true;
                                    break;
                                case "ChildEntityID":
                                    blnFound2 = true;
                                    break;
                                case "ChildEntityName":
                                    blnFound2 = true;
                                    break;
                            }

                            if (blnFound2 == false)
                            {
                                Items.Add(tbiE);
                            }
                        }
                        break;
                    #endregion
                    // Any other entity name is treated as a custom sub-entity. Its descriptor and
                    // manager are looked up by name, and its fields go through the same mapping
                    // and checks as contact fields.
                    default:
                        #region Custom Entities

                        // The descriptor found by name is then used to obtain the manager whose
                        // field descriptors the loop below reads.
                        CustomEntityDescriptor ED = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, entityname);
                        CustomSubEntityManager<Gallanex.Common.Classes.CustomSubEntityGallanex> CD = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityManager(HostFramework, ED);


                        foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cFD in CD.GetCustomEntityFieldDescriptors())
                        {
                            System.Type tVal2 = typeof(TextBoxGallanex);
                            switch (cFD.ACTFieldType)
                            {
                                case FieldDataType.AnnualEvent:
                                    tVal2 = typeof(CalendarComboGallanex);
                                    break;
                                case FieldDataType.Short:
                                    tVal2 = typeof(TextBoxNumericGallanex);
                                    break;
                                case FieldDataType.Char:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                    {
                                        tVal2 = typeof(ComboBoxGallanex);
                                    }
                                    else
                                    {
                                        switch (cFD.ToString())
                                        {
                                            case "Record Creator":
                                            case "Last Edited By":
                                            case "Record Manager":
                                                tVal2 = typeof(ACTUsersDropDown);
                                                break;
                                            default:
                                                tVal2 = typeof(TextBoxGallanex);
                                                break;
                                        }
                                    }
                                    break;
                                case FieldDataType.Currency:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexCurrency);
                                    else
                                        tVal2 = typeof(TextBoxCurrencyGallanex);
                                    break;
                                case FieldDataType.Date:
                                case FieldDataType.DateTime:
                                case FieldDataType.Time:
                                    tVal2 = typeof(CalendarComboGallanex);
                                    break;
                                case FieldDataType.Decimal:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexCurrency);
                                    else
                                        tVal2 = typeof(TextBoxDecimalGallanex);
                                    break;
                                case FieldDataType.Email:
                                case FieldDataType.Link:
                                    tVal2 = typeof(TextBoxLinkedGallanex);
                                    break;
                                case FieldDataType.Memo:
                                    tVal2 = typeof(RichTextBoxGallanex);
                                    break;
                                case FieldDataType.Long:
                                    if (HostFramework.PickLists.GetPickList(cFD) != null)
                                        tVal2 = typeof(ComboBoxGallanexNumber);
                                    else
                                        tVal2 = typeof(TextBoxNumericGallanex);
                                    break;
                                case FieldDataType.Picture:
                                    tVal2 = typeof(PictureBoxGallanex);
                                    break;
                                case FieldDataType.Bool:
                                    tVal2 = typeof(CheckBoxGallanex);
                                    break;
                                case FieldDataType.InitialCaps:
                                case FieldDataType.Lowercase:
                                case FieldDataType.Uppercase:
                                case FieldDataType.Phone:
                                default:
                                    tVal2 = typeof(TextBoxGallanex);
                                    break;
                            }
                            // Color
                            if (cFD.Alias == "ColorInList") tVal2 = typeof(ColorButtonGallanex);
                            ToolboxItem tbiE = new ToolboxItem(tVal2);
                            tbiE.DisplayName = ((MutableEntityFieldDescriptor)cFD).DisplayName;
                            // Keyed like contact fields: the alias first, the display name when
                            // there is no alias.
                            if (cFD.Alias != null)
                            {
                                tbiE.Properties.Add("ACTField", cFD.Alias);
                            }
                            else
                            {
                                tbiE.Properties.Add("ACTField", ((MutableEntityFieldDescriptor)cFD).DisplayName);
                            }


                            // Check if field is already on surface
                            bool blnFound2 = false;
                            // Unlike the product branch, only the key chosen above is compared,
                            // and the break stops the scan at the first match.
                            foreach (object obj in DesignerHost.Container.Components)
                            {
                                System.ComponentModel.IComponent io = obj as System.ComponentModel.IComponent;

                                if (io != null)
                                {
                                    // Uniq Act field
                                    if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"] != null)
                                    {
                                        if (((MutableEntityFieldDescriptor)cFD).Alias != null)
                                        {
                                            if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io) != null)
                                            {
                                                if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io).ToString().ToUpper() ==
                                                ((MutableEntityFieldDescriptor)cFD).Alias.ToString().ToUpper())
                                                {
                                                    blnFound2 = true;
                                                    break;
                                                }
                                            }
                                        }
                                        else
                                        {
                                            if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io) != null)
                                            {
                                                if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io).ToString().ToUpper() ==
                                                ((MutableEntityFieldDescriptor)cFD).DisplayName.ToString().ToUpper())
                                                {
                                                    blnFound2 = true;
                                                    break;
                                                }
                                            }
                                        }
                                    }
                                }
                            }

                            // R D-BASE
                            string strTest = ((MutableEntityFieldDescriptor)cFD).Alias;
                            switch (strTest)
                            {
                                case "ColorInList":
                                    blnFound2 = true;
                                    break;
                                case "PositionInList":
                                    blnFound2 = true;
                                    break;
                                case "ParentEntityID":
                                    blnFound2 = true;
                                    break;
                                case "ParentEntityName":
                                    blnFound2 = true;
                                    break;
                                case "ChildEntityID":
                                    blnFound2 = true;
                                    break;
                                case "ChildEntityName":
                                    blnFound2 = true;
                                    break;
                            }

                            if (blnFound2 == false)
                            {
                                Items.Add(tbiE);
                            }
                        }
                        break;
                        #endregion
                }

                // Activity Custom Fields
                if (entityname == Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
                {

                    // Activity entries are added after the switch, on top of whatever it added for
                    // this name. Each entry is left out while a placed control already carries its
                    // ACTField value, as reported by ACTFieldIsOnSurface.
                    ToolboxItem tbiAC_01 = new ToolboxItem(typeof(DropDownListGallanex));
                    tbiAC_01.DisplayName = "Activity - Project";
                    tbiAC_01.Properties.Add("ACTField", "ACTIVITY Project");
                    if (!ACTFieldIsOnSurface("ACTIVITY Project"))
                        Items.Add(tbiAC_01);

                    ToolboxItem tbiAC_02 = new ToolboxItem(typeof(DropDownListGallanex));
                    tbiAC_02.DisplayName = "Activity - Type";
                    tbiAC_02.Properties.Add("ACTField", "ACTIVITY Type");
                    if (!ACTFieldIsOnSurface("ACTIVITY Type"))
                        Items.Add(tbiAC_02);

                    // The time-range entry also carries start and end field names, but only its
                    // ACTField, ACTIVITY OccurTime, is checked on the surface.
                    ToolboxItem tbiAC_03 = new ToolboxItem(typeof(DateTimePickerRange));
                    tbiAC_03.DisplayName = "Activity - Time range";
                    tbiAC_03.Properties.Add("ACTField", "ACTIVITY OccurTime");
                    tbiAC_03.Properties.Add("ACTFieldStart", "ACTIVITY StartTime");
                    tbiAC_03.Properties.Add("ACTFieldEnd", "ACTIVITY EndTime");
                    if (!ACTFieldIsOnSurface("ACTIVITY OccurTime"))
                        Items.Add(tbiAC_03);

                    ToolboxItem tbiAC_04 = new ToolboxItem(typeof(usrRecurrencePattern));
                    tbiAC_04.DisplayName = "Activity - Recurrence Pattern";
                    tbiAC_04.Properties.Add("ACTField", "ACTIVITY Recurrence Pattern");
                    if (!ACTFieldIsOnSurface("ACTIVITY Recurrence Pattern"))
                        Items.Add(tbiAC_04);

                    ToolboxItem tbiAC_05 = new ToolboxItem(typeof(CheckBoxGallanex));
                    tbiAC_05.DisplayName = "Activity - UseAllDayBanner";
                    tbiAC_05.Properties.Add("ACTField", "ACTIVITY UseAllDayBanner");
                    if (!ACTFieldIsOnSurface("ACTIVITY UseAllDayBanner"))
                        Items.Add(tbiAC_05);

                    ToolboxItem tbiAC_06 = new ToolboxItem(typeof(DropDownListGallanex));
                    tbiAC_06.DisplayName = "Activity - Alarm";
                    tbiAC_06.Properties.Add("ACTField", "ACTIVITY Alarm");
                    if (!ACTFieldIsOnSurface("ACTIVITY Alarm"))
                        Items.Add(tbiAC_06);

                    // This entry carries the same text under ACTField and ACTTable; only ACTField
                    // is checked.
                    ToolboxItem tbiAC_07 = new ToolboxItem(typeof(ACTUsersInvitationList));
                    tbiAC_07.DisplayName = "Activity - Users Invitation Status";
                    tbiAC_07.Properties.Add("ACTField", "ACTIVITY Users");
                    tbiAC_07.Properties.Add("ACTTable", "ACTIVITY Users");
                    if (!ACTFieldIsOnSurface("ACTIVITY Users"))
                        Items.Add(tbiAC_07);

                    ToolboxItem tbiAC_08 = new ToolboxItem(typeof(AttachedToTextContact));
                    tbiAC_08.DisplayName = "Activity - Contacts";
                    tbiAC_08.Properties.Add("ACTField", "ACTIVITY Contacts");
                    tbiAC_08.Properties.Add("ACTTable", "ACTIVITY Contacts");
                    // The control this entry makes sets its own ACTTable to "Contact", so one
                    // already on the surface hides the entry. The three entries that follow work
                    // the same way.
                    if (!ACTTableIsOnSurface("Contact"))
                        Items.Add(tbiAC_08);

                    ToolboxItem tbiAC_09 = new ToolboxItem(typeof(AttachedToTextCompany));
                    tbiAC_09.DisplayName = "Activity - Companies";
                    tbiAC_09.Properties.Add("ACTField", "ACTIVITY Companies");
                    tbiAC_09.Properties.Add("ACTTable", "ACTIVITY Companies");
                    if (!ACTTableIsOnSurface("Company"))
                        Items.Add(tbiAC_09);

                    ToolboxItem tbiAC_10 = new ToolboxItem(typeof(AttachedToTextGroup));
                    tbiAC_10.DisplayName = "Activity - Groups";
                    tbiAC_10.Properties.Add("ACTField", "ACTIVITY Groups");
                    tbiAC_10.Properties.Add("ACTTable", "ACTIVITY Groups");
                    if (!ACTTableIsOnSurface("Group"))
                        Items.Add(tbiAC_10);

                    ToolboxItem tbiAC_11 = new ToolboxItem(typeof(AttachedToTextOpportunity));
                    tbiAC_11.DisplayName = "Activity - Opportunties";
                    tbiAC_11.Properties.Add("ACTField", "ACTIVITY Opportunties");
                    tbiAC_11.Properties.Add("ACTTable", "ACTIVITY Opportunties");
                    if (!ACTTableIsOnSurface("Opportunity"))
                        Items.Add(tbiAC_11);

                    ToolboxItem tbiAC_12 = new ToolboxItem(typeof(ComboBoxGallanex));
                    tbiAC_12.DisplayName = "Activity - Regarding";
                    tbiAC_12.Properties.Add("ACTField", "ACTIVITY Regarding");
                    if (!ACTFieldIsOnSurface("ACTIVITY Regarding"))
                        Items.Add(tbiAC_12);

                    ToolboxItem tbiAC_13 = new ToolboxItem(typeof(CheckedListBoxGallanex));
                    tbiAC_13.DisplayName = "Activity - Resources List";
                    tbiAC_13.Properties.Add("ACTField", "ACTIVITY Resources");
                    if (!ACTFieldIsOnSurface("ACTIVITY Resources"))
                        Items.Add(tbiAC_13);

                    ToolboxItem tbiAC_14 = new ToolboxItem(typeof(TextBoxGallanex));
                    tbiAC_14.DisplayName = "Activity - Location";
                    tbiAC_14.Properties.Add("ACTField", "ACTIVITY Location");
                    if (!ACTFieldIsOnSurface("ACTIVITY Location"))
                        Items.Add(tbiAC_14);

                    ToolboxItem tbiAC_15 = new ToolboxItem(typeof(DropDownListGallanex));
                    tbiAC_15.DisplayName = "Activity - Priority";
                    tbiAC_15.Properties.Add("ACTField", "ACTIVITY Priority");
                    if (!ACTFieldIsOnSurface("ACTIVITY Priority"))
                        Items.Add(tbiAC_15);

                    ToolboxItem tbiAC_16 = new ToolboxItem(typeof(CalendarComboGallanex));
                    tbiAC_16.DisplayName = "Activity - Original Time";
                    tbiAC_16.Properties.Add("ACTField", "ACTIVITY OriginalTime");
                    if (!ACTFieldIsOnSurface("ACTIVITY OriginalTime"))
                        Items.Add(tbiAC_16);

                    ToolboxItem tbiAC_17 = new ToolboxItem(typeof(ColorButtonGallanex));
                    tbiAC_17.DisplayName = "Activity - BannerColor";
                    tbiAC_17.Properties.Add("ACTField", "ACTIVITY BannerColor");
                    if (!ACTFieldIsOnSurface("ACTIVITY BannerColor"))
                        Items.Add(tbiAC_17);

                    ToolboxItem tbiAC_18 = new ToolboxItem(typeof(RichTextBoxGallanex));
                    tbiAC_18.DisplayName = "Activity - Details";
                    tbiAC_18.Properties.Add("ACTField", "ACTIVITY Details");
                    if (!ACTFieldIsOnSurface("ACTIVITY Details"))
                        Items.Add(tbiAC_18);

                    ToolboxItem tbiAC_19 = new ToolboxItem(typeof(FilePickerGallanex));
                    tbiAC_19.DisplayName = "Activity - Attachment";
                    tbiAC_19.Properties.Add("ACTField", "ACTIVITY Attachment");
                    if (!ACTFieldIsOnSurface("ACTIVITY Attachment"))
                        Items.Add(tbiAC_19);

                    ToolboxItem tbiAC_20 = new ToolboxItem(typeof(CheckBoxGallanex));
                    tbiAC_20.DisplayName = "Activity - Private";
                    tbiAC_20.Properties.Add("ACTField", "ACTIVITY Private");
                    if (!ACTFieldIsOnSurface("ACTIVITY Private"))
                        Items.Add(tbiAC_20);

                    ToolboxItem tbiAC_21 = new ToolboxItem(typeof(CheckBoxGallanex));
                    tbiAC_21.DisplayName = "Activity - Cleared";
                    tbiAC_21.Properties.Add("ACTField", "ACTIVITY Cleared");
                    if (!ACTFieldIsOnSurface("ACTIVITY Cleared"))
                        Items.Add(tbiAC_21);
                }

                // The sort covers every entry added in this call, so the top toolbar, the pointer,
                // the fields and the activity entries end up mixed in display-name order.
                this.Sort();
            }
            catch (System.Exception)
            {
                // A failure anywhere above is rethrown, and the entries added so far stay in the
                // list unsorted.
                throw;
            }
        }

        /// <summary>
        /// Reports whether any component on the design surface has an ACTField property whose value
        /// equals FieldName, ignoring case through ToUpper. Components without the property, or
        /// with a null value, are skipped. The first match returns at once.
        /// </summary>
        private bool ACTFieldIsOnSurface(string FieldName)
        {
            foreach (object obj in DesignerHost.Container.Components)
            {
                System.ComponentModel.IComponent io = obj as System.ComponentModel.IComponent;

                if (io != null)
                {
                    // Uniq Act field
                    if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"] != null)
                    {
                        if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io) != null)
                        {
                            // Example: FieldName ACTIVITY Regarding matches a control whose
                            // ACTField is activity regarding, since both become ACTIVITY
                            // REGARDING.
                            if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTField"].GetValue(io).ToString().ToUpper() ==
                                FieldName.ToUpper())
                            {
                                return true;
                            }
                        }
                    }
                }
            }
            // An empty container, or one where no control carries the field, gives false, and the
            // entry is then offered.
            return false;
        }

        /// <summary>
        /// The same scan as ACTFieldIsOnSurface, but on the ACTTable property. The activity fill
        /// uses it for the attached-to entries, whose placed controls are recognised by table name.
        /// </summary>
        private bool ACTTableIsOnSurface(string TableName)
        {
            foreach (object obj in DesignerHost.Container.Components)
            {
                System.ComponentModel.IComponent io = obj as System.ComponentModel.IComponent;

                if (io != null)
                {
                    // Uniq Act table
                    if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTTable"] != null)
                    {
                        if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTTable"].GetValue(io) != null)
                        {
                            if (System.ComponentModel.TypeDescriptor.GetProperties(io)["ACTTable"].GetValue(io).ToString().ToUpper() ==
                                TableName.ToUpper())
                            {
                                return true;
                            }
                        }
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Replaces the list box's own sorting with a quicksort on each entry's ToString text,
        /// which for a ToolboxItem is its DisplayName. An empty list calls QuickSort(0, -1) and a
        /// single entry calls QuickSort(0, 0); both return at once.
        /// </summary>
        protected override void Sort()
        {
            QuickSort(0, this.Items.Count - 1);
        }

        /// <summary>
        /// Sorts Items[left..right] in place, inclusive at both ends. It partitions around a pivot,
        /// then recurses into the parts on each side of the pivot's final position, which the
        /// recursion leaves untouched.
        /// </summary>
        private void QuickSort(int left, int right)
        {
            if (right > left)
            {
                // The leftmost entry of the range is the pivot.
                int pivot = left;

                int part = QuickSortPartition(left, right, pivot);

                QuickSort(left, part - 1);
                QuickSort(part + 1, right);
            }
        }

        /// <summary>
        /// Lomuto partition. The pivot is parked at the right end, each entry whose text is at or
        /// below the pivot text is swapped to the front, and the pivot is then swapped into the
        /// slot after those entries; that slot is returned. Example: for C, A, B with pivot C,
        /// parking gives B, A, C. B and A both compare at or below C and stay in slots 0 and 1, so
        /// the pivot lands in slot 2, which is returned.
        /// </summary>
        private int QuickSortPartition(int left, int right, int pivot)
        {
            // The pivot text is read before the swap, because the swap moves that entry away from
            // index pivot.
            string PivotValue = Items[pivot].ToString();

            Swap(pivot, right);

            int store = left;

            // String.CompareTo compares by the current culture, so the order follows culture rules
            // rather than character codes. Names equal to the pivot go to the left part.
            for (int index = left; index < right; ++index)
                if (PivotValue.CompareTo(Items[index].ToString()) >= 0) // if it is smaller or equal to the pivot
                {
                    Swap(index, store);
                    ++store;
                }

            // store now counts the entries at or below the pivot, so this slot is the pivot's
            // place in the sorted order.
            Swap(store, right);  // Move pivot to its final place

            return store;
        }

        /// <summary>
        /// Swaps two entries through the Items indexer; each assignment replaces the entry at that
        /// position in the list box.
        /// </summary>
        private void Swap(int left, int right)
        {
            object t = Items[left];
            Items[left] = Items[right];
            Items[right] = t;
        }
    }
}
