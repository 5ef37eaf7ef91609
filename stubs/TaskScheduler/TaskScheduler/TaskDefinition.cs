// Stand-in for Microsoft.Win32.TaskScheduler.TaskDefinition: what a task is made of before and after it is
// registered: RegistrationInfo, Triggers, Actions.
namespace Microsoft.Win32.TaskScheduler
{
    public class TaskDefinition
    {
        private readonly TaskRegistrationInfo registrationInfo = new TaskRegistrationInfo();
        private readonly TriggerCollection triggers = new TriggerCollection();
        private readonly ActionCollection actions = new ActionCollection();

        public TaskRegistrationInfo RegistrationInfo
        {
            get { return this.registrationInfo; }
        }

        public TriggerCollection Triggers
        {
            get { return this.triggers; }
        }

        public ActionCollection Actions
        {
            get { return this.actions; }
        }
    }
}
