/*
 * Parses six command-line arguments, checks the PAD file and action ID, logs on through a shared
 * ActFramework instance and reports the outcome as an exit code. Main calls SchedulerArgs.Parse
 * and then RunScheduledAction, and exceptions from either land in one of Main's two catch blocks,
 * which choose the code. Each step appends a timestamped line through LogLine to one log file.
 */
using System;
using System.IO;
using Act.Framework;
using Gallanex.AI;

namespace Gallanex.UI.Scheduler

{
    internal static class Program
    {
        ///  Exit codes
        private const int ExitSuccess = 0;
        /// <summary>
        /// Returned for any ArgumentException, including the all-zero action GUID that
        /// RunScheduledAction rejects.
        /// </summary>
        private const int ExitInvalidArguments = 10;
        /// <summary>
        /// Returned for every other exception, such as a missing PAD file or a logon that did not
        /// succeed.
        /// </summary>
        private const int ExitUnhandledError = 99;

        [STAThread]
        private static int Main(string[] args)
        {
            try
            {
                // Gallanex.UI.Scheduler.exe "AIStudio=True" "C:\Path\CommandLine.pad" EncryptedPassword UserName "ActionId" "LayoutName"

                LogLine("--------------------------------------------------");
                LogLine("Gallanex.UI.Scheduler.exe started");
                LogLine("Argument count: " + args.Length);
                // Only the length of each raw argument is logged before parsing, so the log does
                // not hold the encrypted password or user name.
                for (int i = 0; i < args.Length; i++)
                {
                    LogLine($"args[{i}] length = {args[i].Length}");
                }


                SchedulerArgs schedulerArgs = SchedulerArgs.Parse(args);

                LogLine("Parsed arguments successfully");
                LogLine("AIStudio: " + schedulerArgs.AIStudio);
                LogLine("PAD File: " + schedulerArgs.PadFile);
                LogLine("User Name supplied: " + !String.IsNullOrEmpty(schedulerArgs.UserName));
                LogLine("Action ID: " + schedulerArgs.ActionId);
                LogLine("Layout: " + schedulerArgs.LayoutName);
                
                RunScheduledAction(schedulerArgs);
                LogLine("Gallanex.UI.Scheduler.exe finished successfully");
                return ExitSuccess;
            }
            catch (ArgumentException ex)
            {
                LogLine("Invalid arguments:");
                LogLine(ex.ToString());
                
                return ExitInvalidArguments;
            }
            catch (Exception ex)
            {
                LogLine("Unhandled scheduler error:");
                LogLine(ex.ToString());
                
                return ExitUnhandledError;
            }
        }

        /// <summary>
        /// Created once when the class is initialized, and its IsLoggedOn is read right after LogOn
        /// to decide success.
        /// </summary>
        private static ActFramework HostFrameworkAutoRun = new ActFramework();
        private static void RunScheduledAction(SchedulerArgs args)
        {
            // FileNotFoundException is not an ArgumentException, so a missing file makes Main
            // return ExitUnhandledError rather than ExitInvalidArguments.
            if (!File.Exists(args.PadFile))
                throw new FileNotFoundException("PAD file was not found.", args.PadFile);

            // Parse accepts 00000000-0000-0000-0000-000000000000 as a valid GUID, so this check
            // catches it and Main then returns ExitInvalidArguments.
            if (args.ActionId == Guid.Empty)
                throw new ArgumentException("Scheduled Action ID is empty.");

            // Both checks have passed by this point. A blank encrypted password goes to LogOn as
            // String.Empty without calling Pw.Decrypt, while the user name always goes through
            // Pw.Decrypt.
            LogLine("Ready to run scheduled action:");
            LogLine($"ActionId = {args.ActionId}");

            //// Launch ACT with no UI

            HostFrameworkAutoRun.LogOn(args.PadFile, Pw.Decrypt(args.UserName), String.IsNullOrEmpty(args.EncryptedPassword) ? String.Empty : Pw.Decrypt(args.EncryptedPassword));
            // A failed logon that returns without throwing is turned into an exception, so Main
            // returns ExitUnhandledError.
            if (HostFrameworkAutoRun.IsLoggedOn == true)
            {
                LogLine("Logged Into = " + args.PadFile);

                LogLine("Run Completed = " + args.ActionId.ToString());
            }
            else
            {
                throw new InvalidOperationException("Logon did not succeed for " + args.PadFile);
            }
        }

        /// <summary>
        /// Writes the local time as yyyy-MM-dd HH:mm:ss, then two spaces, then the message. The
        /// folder is created on every call, which does nothing if it already exists, and
        /// AppendAllText creates the file when it is absent.
        /// </summary>
        private static void LogLine(string message)
        {
            string logFolder = Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                "Gallanex",
                "Impact AI Studio",
                "Scheduler",
                "Logs");

            Directory.CreateDirectory(logFolder);

            string logFile = Path.Combine(
                logFolder,
                "Gallanex.UI.Scheduler.log");

            string line = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "  " + message;

            File.AppendAllText(logFile, line + Environment.NewLine);
        }
    }
}
