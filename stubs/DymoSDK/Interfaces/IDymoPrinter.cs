// Stand-in for DymoSDK.Interfaces.IDymoPrinter: the printers, and printing a label on one of them.
using System.Collections.Generic;

namespace DymoSDK.Interfaces
{
    public interface IDymoPrinter
    {
        IEnumerable<IPrinter> GetPrinters();
        bool PrintLabel(IDymoLabel label, string printerName, int copies = 1, bool collate = false, bool mirror = false, int rollSelected = 0, bool chainMarks = false, bool showDialog = false);
    }
}
