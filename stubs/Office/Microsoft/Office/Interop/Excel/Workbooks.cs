// Stands in for Microsoft.Office.Interop.Excel.Workbooks (outside code that can't be had): the open workbooks of an Excel application.
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Excel
{
    public class Workbooks : List<Workbook>
    {
        /// <summary>Opens the workbook file and adds it to the open workbooks.</summary>
        /// <summary>A new workbook of one empty sheet.</summary>
        public Workbook Add()
        {
            Workbook book = new Workbook();
            Add(book);
            return book;
        }

        public Workbook Open(string Filename)
        {
            Workbook book = new Workbook(Filename);
            Add(book);
            return book;
        }
    }
}
