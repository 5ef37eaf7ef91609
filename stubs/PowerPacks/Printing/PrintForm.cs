// Stands in for Microsoft.VisualBasic.PowerPacks.Printing.PrintForm (Visual Basic Power Packs, outside code that
// can't be had): a component that prints an image of a form. Print renders the form with DrawToBitmap (the whole
// window, or its client area only), and prints it through a PrintDocument, scaled into the page's margins: to the
// printer, to a preview window or to a file, as PrintAction says.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks.Printing
{
    public class PrintForm : Component
    {
        public enum PrintOption
        {
            CompatibleModeClientAreaOnly = 0,
            CompatibleModeFullWindow = 1,
            ClientAreaOnly = 2,
            FullWindow = 3,
            Scrollable = 4
        }

        private PrinterSettings printerSettings = new PrinterSettings();

        public PrintForm() { }

        public PrintForm(IContainer container) : this() { if (container != null) container.Add(this); }

        /// <summary>The form printed when Print names none.</summary>
        public Form Form { get; set; }

        public string DocumentName { get; set; } = "document";

        public PrintAction PrintAction { get; set; } = PrintAction.PrintToPrinter;

        /// <summary>The file written when PrintAction is PrintToFile.</summary>
        public string PrintFileName { get; set; }

        /// <summary>The printer and page settings; setting Nothing gives the default printer's.</summary>
        public PrinterSettings PrinterSettings
        {
            get { return printerSettings; }
            set { printerSettings = value ?? new PrinterSettings(); }
        }

        public void Print() { Print(Form, PrintOption.CompatibleModeClientAreaOnly); }

        public void Print(Form printForm, PrintOption printFormOption = PrintOption.CompatibleModeClientAreaOnly)
        {
            if (printForm == null) throw new ArgumentNullException(nameof(printForm));
            using (Bitmap image = Render(printForm, printFormOption))
            using (PrintDocument document = new PrintDocument())
            {
                document.DocumentName = DocumentName;
                document.PrinterSettings = printerSettings;
                document.DefaultPageSettings = (PageSettings)printerSettings.DefaultPageSettings.Clone();
                document.PrintPage += (s, e) =>
                {
                    Rectangle bounds = e.MarginBounds;
                    float scale = Math.Min(1f, Math.Min((float)bounds.Width / image.Width, (float)bounds.Height / image.Height));
                    e.Graphics.DrawImage(image, bounds.Left, bounds.Top, image.Width * scale, image.Height * scale);
                    e.HasMorePages = false;
                };
                switch (PrintAction)
                {
                    case PrintAction.PrintToPreview:
                        using (PrintPreviewDialog preview = new PrintPreviewDialog())
                        {
                            preview.Document = document;
                            preview.ShowDialog(printForm);
                        }
                        break;
                    case PrintAction.PrintToFile:
                        printerSettings.PrintToFile = true;
                        printerSettings.PrintFileName = PrintFileName;
                        document.Print();
                        break;
                    default:
                        document.Print();
                        break;
                }
            }
        }

        /// <summary>An image of the form: the whole window, or only its client area.</summary>
        internal static Bitmap Render(Form form, PrintOption option)
        {
            Size windowSize = form.Size;
            using (Bitmap window = new Bitmap(Math.Max(1, windowSize.Width), Math.Max(1, windowSize.Height)))
            {
                form.DrawToBitmap(window, new Rectangle(Point.Empty, windowSize));
                if (option == PrintOption.FullWindow || option == PrintOption.CompatibleModeFullWindow)
                    return (Bitmap)window.Clone();
                Point client = form.PointToScreen(Point.Empty);
                Rectangle area = new Rectangle(client.X - form.Left, client.Y - form.Top, form.ClientSize.Width, form.ClientSize.Height);
                area.Intersect(new Rectangle(Point.Empty, windowSize));
                if (area.Width <= 0 || area.Height <= 0) return (Bitmap)window.Clone();
                return window.Clone(area, window.PixelFormat);
            }
        }
    }
}
