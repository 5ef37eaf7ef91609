// Stands in for Microsoft.Office.Interop.Excel.Workbook (outside code that can't be had): a workbook file and its worksheets.
// A text file (.csv, .txt) opens as one sheet named after the file, as Excel opens it; other formats are not read.
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Office.Interop.Excel
{
    public class Workbook
    {
        internal Workbook(string fileName)
        {
            if (!File.Exists(fileName)) throw new FileNotFoundException("Excel stand-in: no file " + fileName, fileName);
            FullName = Path.GetFullPath(fileName);
            Name = Path.GetFileName(fileName);
            List<Worksheet> sheets = new List<Worksheet>();
            string ext = Path.GetExtension(fileName).ToLowerInvariant();
            if (ext == ".csv" || ext == ".txt")
                sheets.Add(new Worksheet { Name = Path.GetFileNameWithoutExtension(fileName) });
            else
                throw new System.NotSupportedException("Excel stand-in: reads .csv and .txt workbooks only: " + fileName);
            Worksheets = sheets;
        }

        public string Name { get; private set; }
        public string FullName { get; private set; }

        /// <summary>The worksheets, in workbook order.</summary>
        public IEnumerable<Worksheet> Worksheets { get; private set; }
    }
}
