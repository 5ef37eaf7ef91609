// Stands in for Act.Framework.Database.DescriptorBaseManager: the notices of schema changes. While
// notification is suspended, schema changes raise no notice; RefreshSchema after ResumeNotification does.
namespace Act.Framework.Database
{
    public class DescriptorBaseManager
    {
        private static int suspended;

        /// <summary>True while a caller has suspended the notices.</summary>
        public static bool IsNotificationSuspended { get { return suspended > 0; } }

        public static void SuspendNotification() { suspended++; }

        public static void ResumeNotification() { if (suspended > 0) suspended--; }
    }
}
