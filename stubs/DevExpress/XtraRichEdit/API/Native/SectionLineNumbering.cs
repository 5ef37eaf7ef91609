// Stands in for DevExpress.XtraRichEdit.API.Native.SectionLineNumbering (outside code that can't be had): a section's line numbering, kept as set.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class SectionLineNumbering
    {
        public LineNumberingRestart RestartType { get; set; }
        public int Start { get; set; } = 1;
        public int CountBy { get; set; }
        public float Distance { get; set; }
    }
}
