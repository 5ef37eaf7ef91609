// Stands in for Microsoft.Office.Interop.Excel.Workbook (outside code that can't be had): a workbook file and its worksheets.
// A text file (.csv, .txt) opens as one sheet named after the file, as Excel opens it; an Excel workbook (.xls, .xlsx)
// opens with its worksheets' names, read through ExcelDataReader (their cells are not read); other formats are not read.
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Office.Interop.Excel
{
    public class Workbook
    {
        /// <summary>A new workbook of one empty sheet ("Sheet1").</summary>
        internal Workbook()
        {
            Name = "Book1";
            FullName = Name;
            Worksheets = new Sheets(new List<Worksheet> { new Worksheet { Name = "Sheet1" } });
        }

        internal Workbook(string fileName)
        {
            if (!File.Exists(fileName)) throw new FileNotFoundException("Excel stand-in: no file " + fileName, fileName);
            FullName = Path.GetFullPath(fileName);
            Name = Path.GetFileName(fileName);
            List<Worksheet> sheets = new List<Worksheet>();
            string ext = Path.GetExtension(fileName).ToLowerInvariant();
            if (ext == ".csv" || ext == ".txt")
                sheets.Add(new Worksheet { Name = Path.GetFileNameWithoutExtension(fileName) });
            else if (ext == ".xls" || ext == ".xlsx")
                using (FileStream stream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                using (ExcelDataReader.IExcelDataReader reader = ExcelDataReader.ExcelReaderFactory.CreateReader(stream))
                    do sheets.Add(new Worksheet { Name = reader.Name }); while (reader.NextResult());
            else
                throw new System.NotSupportedException("Excel stand-in: reads .csv, .txt, .xls and .xlsx workbooks only: " + fileName);
            Worksheets = new Sheets(sheets);
        }

        public string Name { get; private set; }
        public string FullName { get; private set; }

        /// <summary>The worksheets, in workbook order.</summary>
        public Sheets Worksheets { get; private set; }

        /// <summary>The first sheet (the stand-in does not switch sheets).</summary>
        public Worksheet ActiveSheet { get { return Worksheets[1]; } }

        /// <summary>Writes the first sheet's cells as comma-separated text (whatever the file's extension; the stand-in
        /// has no Excel file format), quoting every value, one line per row.</summary>
        public void SaveAs(string Filename)
        {
            File.WriteAllText(Filename, ActiveSheet.ToText());
            FullName = Path.GetFullPath(Filename);
            Name = Path.GetFileName(Filename);
        }

        public void Close(bool SaveChanges = false)
        {
            if (SaveChanges && File.Exists(FullName)) SaveAs(FullName);
        }
    }
}
