// Stands in for SautinSoft.PdfMetamorphosis (outside code that can't be had): an RTF to PDF converter. Like the
// report stand-ins' PDF exports, it writes no PDF: a conversion answers 1 when the RTF file can't be read, else 2
// (the PDF can't be made), with the reason in ErrorTrace.
namespace SautinSoft
{
    public class PdfMetamorphosis
    {
        /// <summary>The licence serial, as set.</summary>
        public string Serial { get; private set; }

        public void SetSerial(string serial) { Serial = serial; }

        /// <summary>Why the last conversion failed (null after none).</summary>
        public System.Exception ErrorTrace { get; private set; }

        /// <summary>0 converted, 1 the RTF file can't be read, 2 the PDF file can't be created.</summary>
        public int RtfToPdfConvertFile(string rtfFile, string pdfFile)
        {
            ErrorTrace = null;
            if (string.IsNullOrEmpty(rtfFile) || !System.IO.File.Exists(rtfFile))
            {
                ErrorTrace = new System.IO.FileNotFoundException("The RTF file was not found.", rtfFile);
                return 1;
            }
            ErrorTrace = new System.NotSupportedException("PDF output is not supported by this stand-in: " + pdfFile);
            return 2;
        }
    }
}
