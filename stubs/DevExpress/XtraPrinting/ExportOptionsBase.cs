// Stands in for DevExpress.XtraPrinting.ExportOptionsBase (outside code that can't be had): the options of one export format.
namespace DevExpress.XtraPrinting
{
    public class ExportOptionsBase
    {
        /// <summary>The pages exported ("1-3,5"; empty: all), as set.</summary>
        public string PageRange { get; set; } = "";
    }
}
