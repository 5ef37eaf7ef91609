// Stands in for DevExpress.XtraReports.Configuration.PromptBoolean (outside code that can't be had): yes, no, or ask.
namespace DevExpress.XtraReports.Configuration
{
    public enum PromptBoolean
    {
        Prompt,
        True,
        False
    }
}
