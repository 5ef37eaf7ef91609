// Stand-in for DymoSDK.Implementations.DymoPrinter: the DYMO printers among the system's printers,
// and printing a label's preview on one of them.
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using DymoSDK.Interfaces;

namespace DymoSDK.Implementations
{
    public class DymoPrinter : IDymoPrinter
    {
        private static readonly DymoPrinter instance = new DymoPrinter();

        public static IDymoPrinter Instance { get { return instance; } }

        public IEnumerable<IPrinter> GetPrinters()
        {
            List<IPrinter> printers = new List<IPrinter>();
            foreach (string name in PrinterSettings.InstalledPrinters)
                if (name.IndexOf("DYMO", System.StringComparison.OrdinalIgnoreCase) >= 0)
                    printers.Add(new Printer(name));
            return printers;
        }

        /// <summary>False when the system has no printer of that name.</summary>
        public bool PrintLabel(IDymoLabel label, string printerName, int copies = 1, bool collate = false, bool mirror = false, int rollSelected = 0, bool chainMarks = false, bool showDialog = false)
        {
            using (PrintDocument document = new PrintDocument())
            {
                document.PrinterSettings.PrinterName = printerName;
                if (!document.PrinterSettings.IsValid) return false;
                document.PrinterSettings.Copies = (short)System.Math.Max(1, copies);
                document.PrinterSettings.Collate = collate;
                using (Image image = Image.FromStream(new MemoryStream(label.GetPreviewLabel())))
                {
                    document.PrintPage += (sender, e) =>
                    {
                        if (mirror) image.RotateFlip(RotateFlipType.RotateNoneFlipX);
                        e.Graphics.DrawImage(image, e.MarginBounds.Location);
                    };
                    document.Print();
                }
            }
            return true;
        }
    }
}
