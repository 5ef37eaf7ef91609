using System;
using System.IO;
using System.Reflection;
using Xunit;

namespace Scheduler.Tests
{
    /// <summary>Gallanex.UI.Scheduler.exe as the task scheduler starts it: six arguments, one scheduled action.</summary>
    public class SchedulerTests
    {
        private static int Run(params string[] args)
        {
            Type program = Assembly.Load("Gallanex.UI.Scheduler").GetType("Gallanex.UI.Scheduler.Program");
            MethodInfo main = program.GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static);
            return (int)main.Invoke(null, new object[] { args });
        }

        private static string LogFile
        {
            get
            {
                return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                    "Gallanex", "Impact AI Studio", "Scheduler", "Logs", "Gallanex.UI.Scheduler.log");
            }
        }

        private static string SampleCopy()
        {
            string file = Path.Combine(Path.GetTempPath(), "act-" + Guid.NewGuid().ToString("N"), "sample.pad");
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file);
            return file;
        }

        [Fact]
        public void ScheduledActionLogsOnToTheDatabaseAndEndsWithSuccess()
        {
            Guid action = Guid.NewGuid();
            // The user name comes encrypted, as the studio writes it into the scheduled task.
            string user = Gallanex.AI.Pw.Encrypt("Alex Reed");

            int exitCode = Run("AIStudio=True", SampleCopy(), "", user, action.ToString(), "Layout1");

            Assert.Equal(0, exitCode);
            string log = File.ReadAllText(LogFile);
            Assert.Contains("Run Completed = " + action, log);
        }

        [Fact]
        public void TheLogHoldsNeitherTheEncryptedPasswordNorTheUserName()
        {
            string password = Gallanex.AI.Pw.Encrypt("secret");
            string user = Gallanex.AI.Pw.Encrypt("Alex Reed");

            Assert.Equal(0, Run("AIStudio=True", SampleCopy(), password, user, Guid.NewGuid().ToString(), "Layout1"));

            string log = File.ReadAllText(LogFile);
            Assert.DoesNotContain(password, log);
            Assert.DoesNotContain(user, log);
        }

        [Fact]
        public void WrongArgumentsEndWithTheirExitCodeAndRunNothing()
        {
            Assert.Equal(10, Run("AIStudio=True", SampleCopy(), "", "user", "not-a-guid", "Layout1"));
            Assert.Equal(10, Run("AIStudio=True"));
        }
    }
}
