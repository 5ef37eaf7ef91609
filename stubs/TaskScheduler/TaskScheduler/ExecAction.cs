// Stand-in for Microsoft.Win32.TaskScheduler.ExecAction: a program a task starts: Path, Arguments,
// WorkingDirectory.
namespace Microsoft.Win32.TaskScheduler
{
    public class ExecAction : Action
    {
        public string Path { get; set; }

        public string Arguments { get; set; }

        public string WorkingDirectory { get; set; }
    }
}
