// Stands in for DevExpress.XtraReports.ScriptLanguage (outside code that can't be had): the language of a report's scripts.
namespace DevExpress.XtraReports
{
    public enum ScriptLanguage
    {
        CSharp,
        VisualBasic,
        JScript
    }
}
