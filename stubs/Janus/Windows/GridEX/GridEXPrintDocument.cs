// Stands in for Janus.Windows.GridEX.GridEXPrintDocument (outside code that can't be had): prints a grid's
// visible columns and record rows as a table, page by page, with the page header and footer texts.
using System.Drawing;
using System.Drawing.Printing;

namespace Janus.Windows.GridEX
{
    public class GridEXPrintDocument : PrintDocument
    {
        /// <summary>The grid printed.</summary>
        public GridEX GridEX { get; set; }

        public bool PrintHierarchical { get; set; }
        public bool PrintCollapsedRows { get; set; }
        public FitColumnsMode FitColumns { get; set; }
        public int CardColumnsPerPage { get; set; } = 1;

        /// <summary>The distance of the page header and footer texts from the page's edge (hundredths of an inch).</summary>
        public int HeaderDistance { get; set; } = 30;
        public int FooterDistance { get; set; } = 30;

        public string PageHeaderLeft { get; set; }
        public string PageHeaderCenter { get; set; }
        public string PageHeaderRight { get; set; }
        public string PageFooterLeft { get; set; }
        public string PageFooterCenter { get; set; }
        public string PageFooterRight { get; set; }

        /// <summary>The page being printed (from 1), and the number of pages PrepareDocument counted.</summary>
        public int Page { get; private set; }
        public int TotalPages { get; private set; }

        private readonly Font font = new Font(FontFamily.GenericSansSerif, 8f);
        private int rowsPerPage = 1;
        private int nextRow;

        private int LineHeight { get { return font.Height + 4; } }

        /// <summary>Counts the pages: one line for the column captions, then as many rows as fit between the margins.</summary>
        public void PrepareDocument()
        {
            Rectangle bounds = DefaultPageSettings.Bounds;
            Margins m = DefaultPageSettings.Margins;
            int height = bounds.Height - m.Top - m.Bottom;
            rowsPerPage = System.Math.Max(1, height / LineHeight - 1);
            int rows = GridEX == null ? 0 : GridEX.RowCount;
            TotalPages = System.Math.Max(1, (rows + rowsPerPage - 1) / rowsPerPage);
        }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            base.OnBeginPrint(e);
            PrepareDocument();
            Page = 0;
            nextRow = 0;
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            Page++;
            base.OnPrintPage(e);
            Graphics g = e.Graphics;
            Rectangle area = e.MarginBounds;
            Rectangle page = e.PageBounds;
            StringFormat left = new StringFormat { Alignment = StringAlignment.Near };
            StringFormat center = new StringFormat { Alignment = StringAlignment.Center };
            StringFormat right = new StringFormat { Alignment = StringAlignment.Far };
            RectangleF header = new RectangleF(area.Left, page.Top + HeaderDistance, area.Width, LineHeight);
            RectangleF footer = new RectangleF(area.Left, page.Bottom - FooterDistance - LineHeight, area.Width, LineHeight);
            g.DrawString(PageHeaderLeft ?? "", font, Brushes.Black, header, left);
            g.DrawString(PageHeaderCenter ?? "", font, Brushes.Black, header, center);
            g.DrawString(PageHeaderRight ?? "", font, Brushes.Black, header, right);
            g.DrawString(PageFooterLeft ?? "", font, Brushes.Black, footer, left);
            g.DrawString(PageFooterCenter ?? "", font, Brushes.Black, footer, center);
            g.DrawString(PageFooterRight ?? "", font, Brushes.Black, footer, right);

            System.Collections.Generic.List<GridEXColumn> columns = new System.Collections.Generic.List<GridEXColumn>();
            int total = 0;
            if (GridEX != null && GridEX.RootTable != null)
                foreach (GridEXColumn c in GridEX.RootTable.Columns)
                    if (c.Visible) { columns.Add(c); total += System.Math.Max(1, c.Width); }
            // Columns keep their widths, or (SizingColumns, Zooming) share the page's width in proportion.
            float scale = FitColumns == FitColumnsMode.NoSizing || FitColumns == FitColumnsMode.NoFit || total == 0 ? 1f : (float)area.Width / total;
            float y = area.Top;
            float x = area.Left;
            foreach (GridEXColumn c in columns)
            {
                float w = System.Math.Max(1, c.Width) * scale;
                g.DrawString(c.Caption ?? c.Key, font, Brushes.Black, new RectangleF(x, y, w, LineHeight));
                x += w;
            }
            y += LineHeight;
            GridEXRow[] rows = GridEX == null ? new GridEXRow[0] : GridEX.GetRows();
            for (int n = 0; n < rowsPerPage && nextRow < rows.Length; n++, nextRow++)
            {
                x = area.Left;
                GridEXCellCollection cells = rows[nextRow].Cells;
                foreach (GridEXColumn c in columns)
                {
                    float w = System.Math.Max(1, c.Width) * scale;
                    string text = "";
                    foreach (GridEXCell cell in cells) if (cell.Column == c) { text = cell.Text; break; }
                    g.DrawString(text, font, Brushes.Black, new RectangleF(x, y, w, LineHeight));
                    x += w;
                }
                y += LineHeight;
            }
            e.HasMorePages = nextRow < rows.Length;
        }
    }
}
