// Stands in for DevExpress.XtraRichEdit.Services.ISyntaxHighlightService (outside code that can't be had): the service a rich-edit control calls to colour its text.
namespace DevExpress.XtraRichEdit.Services
{
    public interface ISyntaxHighlightService
    {
        void Execute();
        void ForceExecute();
    }
}
