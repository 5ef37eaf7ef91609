// Stands in for the design-time helper of the Janus GridEX: the designer dialogs, the image list
// of a grid, the fields of a table's list and the table a design-time object belongs to.
using System.ComponentModel;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common.Design;

namespace Janus.Windows.GridEX.Design
{
    public static class DesignHelper
    {
        public static void ShowAboutBox(GridEX grid)
        {
            PropertiesDialog.ShowAbout(grid);
        }

        public static DialogResult ShowGridEXDesigner(GridEX grid)
        {
            return PropertiesDialog.Show("GridEX Designer", grid);
        }

        public static void ShowCustomGroupRowDialog(GridEXCustomGroup group)
        {
            PropertiesDialog.Show("Custom Group Rows", group);
        }

        public static ImageList GetImageList(GridEX grid)
        {
            return grid == null ? null : grid.ImageList;
        }

        /// <summary>The image shown for an error cell: a red cross on magenta (the transparent colour).</summary>
        public static Bitmap ErrorImage
        {
            get
            {
                Bitmap bmp = new Bitmap(16, 16);
                using (Graphics g = Graphics.FromImage(bmp))
                using (Pen pen = new Pen(Color.Red, 2))
                {
                    g.Clear(Color.Magenta);
                    g.DrawLine(pen, 3, 3, 12, 12);
                    g.DrawLine(pen, 12, 3, 3, 12);
                }
                return bmp;
            }
        }

        /// <summary>The table of an object that belongs to one (group, total, custom group).</summary>
        public static GridEXTable GetDesignModeTable(object instance)
        {
            if (instance == null)
                return null;
            PropertyDescriptor table = TypeDescriptor.GetProperties(instance)["Table"];
            return table == null ? null : table.GetValue(instance) as GridEXTable;
        }

        /// <summary>The fields and/or child lists of the table's list in the grid's data source.</summary>
        public static PropertyDescriptor[] GetTableAvailableFields(GridEXTable table, bool retrieveFields, bool includeChildLists)
        {
            List<PropertyDescriptor> fields = new List<PropertyDescriptor>();
            foreach (PropertyDescriptor p in table.GetItemProperties())
            {
                bool isList = typeof(IList).IsAssignableFrom(p.PropertyType);
                if (isList ? includeChildLists : retrieveFields)
                    fields.Add(p);
            }
            return fields.ToArray();
        }
    }
}
