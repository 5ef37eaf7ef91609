// Stands in for DevExpress.XtraReports.UserDesigner.ICommandHandler (outside code that can't be had): a handler of report designer commands.
namespace DevExpress.XtraReports.UserDesigner
{
    public interface ICommandHandler
    {
        bool CanHandleCommand(ReportCommand command, ref bool useNextHandler);
        void HandleCommand(ReportCommand command, object[] args);
    }
}
