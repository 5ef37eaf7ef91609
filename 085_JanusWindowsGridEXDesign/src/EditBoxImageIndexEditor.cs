/*
 * Design-time editors and converters for the property grid. Converters turn images, columns,
 * composite columns, color schemes and loosely typed values into display strings, and
 * ValueConverter also parses typed strings back. Drop-down editors fill a borderless ListBox and
 * open it through IWindowsFormsEditorService.DropDownControl, which blocks until the drop-down
 * closes. They then return the value of the selected row. Each editor keeps the service in a field
 * so that its mouse-up handler can close the drop-down, which makes one click both select and
 * commit. The modal editors instead open a dialog on the edited custom group.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using Janus.Windows.GridEX;
using Janus.Windows.GridEX.EditControls;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.GridEX.Design
{
    /// <summary>
    /// Shows an int image property as "(none)" for -1 and as "Image[n]" otherwise, so 3 becomes
    /// "Image[3]", which matches the row text EditBoxImageIndexEditor lists.
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class EditBoxImageIndexConverter : TypeConverter
    {
        public EditBoxImageIndexConverter()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
            {
                return true;
            }
            return base.CanConvertTo(type);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            // The check is on the property's declared type, not on the value. A string key
            // property therefore falls through to value.ToString().
            if (context.PropertyDescriptor.PropertyType == typeof(int))
            {
                int imageIndex = (int)value;
                if (imageIndex == -1)
                {
                    return "(none)";
                }
                else
                {
                    return "Image[" + imageIndex + "]";
                }

            }

            return value.ToString();
        }
    }

    /// <summary>
    /// Drop-down editor that picks an image of the edited EditBase's ImageList, by index when the
    /// current value is an Int32 and by key otherwise, and paints a thumbnail of the current value
    /// in the property grid.
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class EditBoxImageIndexEditor : UITypeEditor
    {
        /// <summary>
        /// Kept so listBox_MouseUp can close the drop-down opened by EditValue.
        /// </summary>
        IWindowsFormsEditorService edSvc = null;
        /// <summary>
        /// Taken from the EditBase while the list is filled, and read again by listBox_DrawItem
        /// while the drop-down paints its rows.
        /// </summary>
        ImageList imageList;
        /// <summary>
        /// Selects how row values are read while drawing: as key strings when true, as int indices
        /// when false.
        /// </summary>
        bool useImageKeys = false;

        public EditBoxImageIndexEditor()
        {
        }

        /// <summary>
        /// Fills the list with a "(none)" row holding -1, then one row per image holding its index,
        /// and preselects the row whose index equals imageIndex. For example, imageIndex 2 with
        /// five images is matched when the third image row is added, at list position 3 after
        /// "(none)". With -1, an out-of-range index or no image list, "(none)" stays selected.
        /// </summary>
        void SetEditorProps(EditBase editBase, int imageIndex, ListBox editor)
        {
            editor.DrawItem += new DrawItemEventHandler(listBox_DrawItem);
            editor.DrawMode = DrawMode.OwnerDrawFixed;
            // Rows are owner drawn, so the height is set here: the font height plus 4 pixels
            // leaves room for the framed image box DrawItem draws 1 pixel inside each row.
            editor.ItemHeight = (int)editor.Font.GetHeight() + 4;
            int imageSelected = -1; //(None)
            this.imageList = editBase.ImageList;

            editor.DisplayMember = "Text";
            editor.Items.Add(new GridEXValueListItem(-1, "(none)"));

            if (imageList != null)
            {
                for (int i = 0; i < imageList.Images.Count; i++)
                {
                    editor.Items.Add(new GridEXValueListItem(i, "Image[" + i + "]"));
                    // Row positions are one ahead of image indices because "(none)" comes first,
                    // so the position is taken from Items.Count instead of i.
                    if (i == imageIndex)
                    {
                        imageSelected = editor.Items.Count - 1;
                    }
                }
            }

            if (imageSelected == -1)
            {
                editor.SelectedIndex = 0;
            }
            else
            {
                editor.SelectedIndex = imageSelected;
            }

            editor.BorderStyle = BorderStyle.None;
        }

        /// <summary>
        /// Key variant of SetEditorProps. "(none)" holds an empty string, each image key is both
        /// value and text, and the current key matches case-insensitively, so "save" selects the
        /// row for "Save". An unmatched or null key leaves "(none)" selected.
        /// </summary>
        void SetEditorPropsKey(EditBase editBase, string imageKey, ListBox editor)
        {
            editor.DrawItem += new DrawItemEventHandler(listBox_DrawItem);
            editor.DrawMode = DrawMode.OwnerDrawFixed;
            editor.ItemHeight = (int)editor.Font.GetHeight() + 4;
            int imageSelected = -1; //(None)
            this.imageList = editBase.ImageList;

            editor.DisplayMember = "Text";
            editor.Items.Add(new GridEXValueListItem("", "(none)"));

            if (imageList != null)
            {
                for (int i = 0; i < imageList.Images.Keys.Count; i++)
                {
                    string imageIndexSearch = imageList.Images.Keys[i];
                    editor.Items.Add(new GridEXValueListItem(imageIndexSearch, imageIndexSearch));
                    if (String.Compare(imageIndexSearch, imageKey, true) == 0)
                    {
                        imageSelected = editor.Items.Count - 1;
                    }
                }
            }

            if (imageSelected == -1)
            {
                editor.SelectedIndex = 0;
            }
            else
            {
                editor.SelectedIndex = imageSelected;
            }
            editor.BorderStyle = BorderStyle.None;
        }

        /// <summary>
        /// Only an EditBase instance can be edited, and any other instance throws
        /// InvalidOperationException. An Int32 value opens the index list and anything else is cast
        /// to string for the key list. Without a context, an instance, a provider or the edit
        /// service, the value is returned unchanged.
        /// </summary>
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
                if (this.edSvc != null)
                {
                    EditBase editBase = null;
                    if (context.Instance is EditBase)
                    {
                        editBase = (EditBase)context.Instance;
                    }
                    else
                    {
                        throw new InvalidOperationException();
                    }
                    ListBox editor = new ListBox();
                    editor.MouseUp += new MouseEventHandler(listBox_MouseUp);
                    if (value is Int32)
                    {
                        SetEditorProps(editBase, (int)value, editor);
                        // listBox_DrawItem reads this flag when the rows are painted in the
                        // drop-down opened below, so it is set before DropDownControl.
                        this.useImageKeys = false;
                    }
                    else
                    {
                        SetEditorPropsKey(editBase, (string)value, editor);
                        this.useImageKeys = true;
                    }
                    this.edSvc.DropDownControl(editor);
                    // Both fill methods always select a row, so SelectedItem is set even when the
                    // drop-down closes without a click. The preselected row's value is then
                    // returned.
                    value = ((GridEXValueListItem)editor.SelectedItem).Value;
                }
            }
            return value;
        }

        /// <summary>
        /// A drop-down arrow is offered whenever there is an instance to edit.
        /// </summary>
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                return UITypeEditorEditStyle.DropDown;
            }

            return base.GetEditStyle(context);
        }

        /// <summary>
        /// Closing on mouse-up lets the click that selects a row also end the edit.
        /// </summary>
        private void listBox_MouseUp(object sender, MouseEventArgs e)
        {
            if (this.edSvc != null)
            {
                this.edSvc.CloseDropDown();
            }
        }

        /// <summary>
        /// Thumbnails are painted only for EditBase instances, the one type PaintValue can read an
        /// ImageList from.
        /// </summary>
        public override bool GetPaintValueSupported(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance is EditBase)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Clears the value box to the window color, then resolves the value to an index: directly
        /// for an Int32, through IndexOfKey for a key. IndexOfKey returns -1 for a missing key, and
        /// the range check then skips drawing. A -1 or stale index therefore leaves an empty box
        /// instead of failing.
        /// </summary>
        public override void PaintValue(PaintValueEventArgs e)
        {
            if (e.Context != null && e.Context.Instance != null)
            {
                EditBase editBase = null;
                if (e.Context.Instance is EditBase)
                {
                    editBase = (EditBase)e.Context.Instance;
                }
                else
                {
                    return;
                }
                e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds);
                int imageIndex = -1;
                ImageList imgList = editBase.ImageList;
                if (imgList != null)
                {
                    if (e.Value is Int32)
                    {
                        imageIndex = (int)e.Value;
                    }
                    else
                    {
                        imageIndex = imgList.Images.IndexOfKey((string)e.Value);
                    }
                    if (imageIndex >= 0 && imageIndex < imgList.Images.Count)
                    {
                        // The whole source image, given by ImageSize, is scaled into the value
                        // box.
                        e.Graphics.DrawImage(imgList.Images[imageIndex], e.Bounds, 0, 0, imgList.ImageSize.Width, imgList.ImageSize.Height, GraphicsUnit.Pixel);
                    }
                }
            }
        }

        /// <summary>
        /// Draws a 1-pixel outline on the inner edges of r and returns the interior. For r at (0,0)
        /// of size 20x10, lines run at x 0 and 19 and at y 0 and 9, and (1,1) of size 18x8 is
        /// returned.
        /// </summary>
        internal static Rectangle DrawRectangle(Graphics g, Pen pen, Rectangle r)
        {
            g.DrawLine(pen, r.Left, r.Bottom - 1, r.Left, r.Top);
            g.DrawLine(pen, r.Left, r.Top, r.Right - 1, r.Top);
            g.DrawLine(pen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
            g.DrawLine(pen, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);
            r.Inflate(-1, -1);
            return r;
        }

        /// <summary>
        /// Each row gets an 18-pixel-wide framed box inset 1 pixel from its left, the image scaled
        /// into the box interior, and the name to its right. For bounds (0,0,200,17) the box is
        /// (1,1,18,15), its interior (2,2,16,13), and the text area starts at x 19 with width 182.
        /// </summary>
        private void DrawItem(Graphics g, Rectangle bounds, int imageIndex, Color foreColor, ImageList images)
        {
            Rectangle imageR = new Rectangle(bounds.Left + 1, bounds.Top + 1, 18, bounds.Height - 2);
            imageR = DrawRectangle(g, SystemPens.WindowFrame, imageR);
            g.FillRectangle(SystemBrushes.Window, imageR);
            string name = "";
            // -1 is the "(none)" row, so no image is indexed and only the label is drawn.
            if (imageIndex == -1)
            {
                name = "(none)";
            }
            else
            {
                g.DrawImage(images.Images[imageIndex], imageR, 0, 0, images.ImageSize.Width, images.ImageSize.Height, GraphicsUnit.Pixel);
                if (this.useImageKeys)
                {
                    // In key mode the label is the key at that position, the same key the row
                    // value was resolved from.
                    name = images.Images.Keys[imageIndex];
                }
                else
                {
                    name = "Image[" + imageIndex + "]";
                }

            }
            if (name.Length > 0)
            {
                // The font is created for each row and disposed right after its text is drawn.
                Font f = new Font("Tahoma", 8);
                imageR = new Rectangle(imageR.Right + 1, bounds.Top,
                    bounds.Width - imageR.Width - 2, bounds.Height);
                TextRenderer.DrawText(g, name, f, imageR, foreColor, TextFormatFlags.SingleLine | TextFormatFlags.VerticalCenter);
                f.Dispose();
            }

        }

        /// <summary>
        /// Turns a row's value into an image index for DrawItem. In key mode the key is looked up
        /// in the image list, where the empty key of "(none)" gives -1. In index mode the stored
        /// int is used directly. Without an image list only the "(none)" row exists, so DrawItem
        /// never indexes a missing list.
        /// </summary>
        private void listBox_DrawItem(object sender, DrawItemEventArgs e)
        {
            e.DrawBackground();
            // An index of -1 is reported when the list has no rows, and only the background is
            // drawn then.
            if (e.Index != -1)
            {
                ListBox listBox = (ListBox)sender;
                GridEXValueListItem vi = (GridEXValueListItem)listBox.Items[e.Index];
                int image = -1;
                if (this.useImageKeys)
                {
                    if (imageList != null)
                    {
                        image = this.imageList.Images.IndexOfKey((string)vi.Value);
                    }
                }
                else
                {
                    image = (int)vi.Value;
                }
                this.DrawItem(e.Graphics, e.Bounds, image, e.ForeColor, this.imageList);
            }
        }
    }

    /// <summary>
    /// Modal editor for a GridEXCustomGroup instance. It hands the group to
    /// DesignHelper.ShowCustomGroupRowDialog and returns the property value it received unchanged.
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class CustomGroupRowsEditor : UITypeEditor
    {
        IWindowsFormsEditorService edSvc = null;

        public CustomGroupRowsEditor()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                // The service is only tested for null here: without it no dialog is opened.
                this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
                if (this.edSvc != null)
                {
                    GridEXCustomGroup columns = context.Instance as GridEXCustomGroup;
                    if (columns != null)
                    {
                        DesignHelper.ShowCustomGroupRowDialog(columns);
                    }

                }

            }
            return value;
        }

        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                return UITypeEditorEditStyle.Modal;
            }

            return base.GetEditStyle(context);
        }
    }

    /// <summary>
    /// Modal editor for a custom group's composite columns. The dialog is seeded with the group's
    /// design-mode table and current CompositeColumns.
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class CompositeColumnsEditor : UITypeEditor
    {
        IWindowsFormsEditorService edSvc = null;

        public CompositeColumnsEditor()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
                if (this.edSvc != null)
                {
                    GridEXCustomGroup instance = context.Instance as GridEXCustomGroup;
                    if (instance != null)
                    {                        
                        CompositeColumnsDialog dialog = new CompositeColumnsDialog();
                        dialog.Table = DesignHelper.GetDesignModeTable(instance);
                        dialog.Columns = instance.CompositeColumns;
                        // On OK the dialog's Columns become the new value, and a non-null result
                        // also switches the group's CustomGroupType to Composite. Any other result
                        // returns the original value. The dialog is disposed in both cases.
                        if (dialog.ShowDialog() == DialogResult.OK)
                        {
                            value = dialog.Columns;
                            if (value != null)
                                instance.CustomGroupType = CustomGroupType.Composite;
                        }

                        dialog.Dispose();                         
                    }
                }

            }
            return value;
        }

        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                return UITypeEditorEditStyle.Modal;
            }

            return base.GetEditStyle(context);
        }
    }

    /// <summary>
    /// Joins the names of the columns in a GridEXColumn array with " - ", so three columns read "A
    /// - B - C". Null reads "(none)", and an empty array yields an empty string.
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class CompositeColumnConverter : TypeConverter
    {
        public CompositeColumnConverter()
        {
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
            {
                return true;
            }
            return base.CanConvertTo(type);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (value == null)
            {
                return "(none)";
            }
            else
            {
                string o = "";
                GridEXColumn[] columnCol = value as GridEXColumn[];
                for (int i = 0; i < columnCol.Length; i++)
                {
                    if (i > 0)
                        o += " - ";
                    // Each name comes from CompositeColumnsChooser.GetName, given the column's
                    // index and the column itself.
                    o += CompositeColumnsChooser.GetName(columnCol[i].Index, columnCol[i]);
                }
                return o;
            }
        }
    }

    /// <summary>
    /// Shows a column as "[index] - 'key'", so index 2 with key "Price" reads "[2] - 'Price'". This
    /// is the same text ColumnEditor lists, without indentation. Null reads "(none)".
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class ColumnConverter : TypeConverter
    {
        public ColumnConverter()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
            {
                return true;
            }
            return base.CanConvertTo(type);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (value == null)
            {
                return "(none)";
            }


            GridEXColumn column = (GridEXColumn)value;

            return "[" + column.Index + "] - '" + column.Key + "'";
        }
    }

    /// <summary>
    /// Two-way string conversion for loosely typed values. Null is shown as an empty string.
    /// </summary>
    public class ValueConverter : TypeConverter
    {

        public ValueConverter()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
            {
                return true;
            }
            return base.CanConvertTo(type);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (value == null)
            {
                return "";
            }


            return value.ToString();
        }

        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            if (sourceType == typeof(string))
            {
                return true;
            }
            return base.CanConvertFrom(sourceType);
        }

        /// <summary>
        /// Empty input becomes true for CheckBoxTrueValue, false for CheckBoxFalseValue and null
        /// for any other property. Typing two double quotes gives an empty string, which keeps it
        /// apart from null. On a GridEXColumn with a Type other than Object, the text is converted
        /// with PropertyValue.ConvertValue. For example, "12" on an int column goes to
        /// ConvertValue("12", typeof(int)).
        /// </summary>
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string && ((string)value) == "")
            {
                //Check to see the property type
                if (context != null && context.PropertyDescriptor != null)
                {
                    if (context.PropertyDescriptor.Name == "CheckBoxTrueValue")
                    {
                        return true;
                    }
                    else if (context.PropertyDescriptor.Name == "CheckBoxFalseValue")
                    {
                        return false;
                    }

                    return null;
                }
                return null;
            }

            if (value is string)
            {
                // Builds the two-character text of two double quotes.
                string strQuote = '"'.ToString();
                strQuote += '"';
                string s = (string)value;
                if (s == strQuote)
                {
                    s = "";
                    value = s;
                }
                if (context != null && context.Instance is GridEXColumn)
                {
                    GridEXColumn column = (GridEXColumn)context.Instance;
                    // Columns without a Type, or typed Object, keep the raw string.
                    if(column.Type != null && column.Type != typeof(Object))
                    {
                        return PropertyValue.ConvertValue(s, column.Type);
                    }
                }
            }
            return value;
        }
    }


    /// <summary>
    /// Drop-down editor that picks a color scheme name from the visual style manager of an
    /// ISupportVisualStyles instance. Picking "(none)" returns null.
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class ColorSchemeEditor : UITypeEditor
    {
        IWindowsFormsEditorService edSvc;

        public ColorSchemeEditor()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        /// <summary>
        /// "(none)" with a null value always comes first, and schemes with an empty Name are
        /// skipped. Matching the current name is case-sensitive, and "(none)" is selected when
        /// nothing matches. With no manager, or a manager without schemes, no row is preselected.
        /// </summary>
        void SetEditorProps(VisualStyleManager manager, ListBox editor, object selectedValue)
        {
            editor.Items.Add(new DictionaryEntry("(none)", null));
            if (manager != null && manager.ColorSchemes.Count > 0)
            {
                int selIndex = -1;
                foreach (JanusColorScheme columnStyle in manager.ColorSchemes)
                {
                    if (columnStyle.Name.Length > 0)
                    {
                        editor.Items.Add(new DictionaryEntry(columnStyle.Name, columnStyle.Name));
                        if (selectedValue != null &&
                            String.Compare((string)selectedValue, columnStyle.Name) == 0)
                        {
                            selIndex = editor.Items.Count - 1;
                        }
                    }
                }
                if (selIndex != -1)
                {
                    editor.SelectedIndex = selIndex;
                }
                else
                {
                    editor.SelectedIndex = 0;
                }
            }
            editor.BorderStyle = BorderStyle.None;
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            // Editing runs only for a component with a container. An exception is shown in a
            // message box, and the incoming value is returned.
            if (context != null && context.PropertyDescriptor != null && context.Container != null)
            {
                try
                {
                    this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
                    if (this.edSvc != null)
                    {
                        VisualStyleManager manager = null;
                        if (context.Instance is ISupportVisualStyles)
                        {
                            manager = ((ISupportVisualStyles)context.Instance).VisualStyleManager;
                        }
                        ListBox editor = new ListBox();
                        editor.ValueMember = "Value";
                        editor.DisplayMember = "Key";
                        editor.MouseUp += new MouseEventHandler(listBox_MouseUp);
                        SetEditorProps(manager, editor, value);
                        // When nothing was preselected and the user closes the drop-down without a
                        // click, SelectedItem stays null and null is returned below.
                        this.edSvc.DropDownControl(editor);
                        //Avoids an exception if the user does not select any Style
                        if (editor.SelectedItem != null)
                            value = ((DictionaryEntry)editor.SelectedItem).Value;
                        else
                            return null;
                    }
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.ToString());
                }
            }

            return value;
        }

        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                return UITypeEditorEditStyle.DropDown;
            }

            return base.GetEditStyle(context);
        }

        private void listBox_MouseUp(object sender, MouseEventArgs e)
        {
            if (this.edSvc != null)
            {
                this.edSvc.CloseDropDown();
            }
        }
    }

    /// <summary>
    /// Shows a color scheme name as itself, and null or an empty name as "(none)". Target types
    /// other than string are left to the base converter.
    /// </summary>
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class ColorSchemeConverter : TypeConverter
    {
        
        public ColorSchemeConverter()
        {
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
            {
                return true;
            }

            return base.CanConvertTo(context, type);
        }


        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string))
            {
                if (value == null || ((string)value) == "")
                {
                    return "(none)";    
                }
                return (string)value;
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
