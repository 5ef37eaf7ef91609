// Stands in for DevExpress.XtraPrinting.PrintingSystem (outside code that can't be had): the pages a report made when it was printed.
namespace DevExpress.XtraPrinting
{
    public class PrintingSystem
    {
        public int PageCount { get; set; }
    }
}
