/*
 * Turns the raw argument array into validated, read-only values for Program. Parse checks that
 * there are exactly six arguments, maps null entries to empty strings, and validates the AIStudio
 * flag, PAD path and action ID. It throws ArgumentException on the first failure, while the
 * password, user name and layout are passed through unchecked.
 */
using System;

namespace Gallanex.UI.Scheduler
{
    internal sealed class SchedulerArgs

    {
        public bool AIStudio { get; private set; }
        public string PadFile { get; private set; }
        public string EncryptedPassword { get; private set; }
        public string UserName { get; private set; }
        public Guid ActionId { get; private set; }
        public string LayoutName { get; private set; }

        public static SchedulerArgs Parse(string[] args)
        {
            if (args == null)
                throw new ArgumentException("Arguments cannot be null.");

            // Empty strings still count toward the six, so an empty password or layout must be
            // passed as "" to keep the later arguments in position.
            if (args.Length != 6)
                throw new ArgumentException(
                    $"Gallanex.UI.Scheduler.exe requires exactly 6 arguments. Received {args.Length}.");


            string aiStudioArg = args[0] ?? "";
            string padFile = args[1] ?? "";
            string encryptedpassword = args[2] ?? "";
            string UserName = args[3] ?? "";
            string actionIdArg = args[4] ?? "";
            string layoutNameArg = args[5] ?? "";

            bool aiStudio = ParseAIStudio(aiStudioArg);

            if (string.IsNullOrWhiteSpace(padFile))
                throw new ArgumentException("PAD file argument is blank.");

            if (string.IsNullOrWhiteSpace(actionIdArg))
                throw new ArgumentException("Scheduled Action ID argument is blank.");

            // Any format that Guid.TryParse accepts is allowed here, including the all-zero GUID,
            // which Program rejects later.
            if (!Guid.TryParse(actionIdArg, out Guid actionId))
                throw new ArgumentException($"Scheduled Action ID is not a valid GUID: {actionIdArg}");

            return new SchedulerArgs
            {
                AIStudio = aiStudio,
                PadFile = padFile,
                EncryptedPassword = encryptedpassword,
                UserName = UserName,
                ActionId = actionId,
                LayoutName = layoutNameArg
            };
        }
        

        /// <summary>
        /// A blank value means false. Otherwise the split is limited to two parts, so
        /// "AIStudio=True=x" yields the value "True=x", which bool.TryParse rejects. The key is
        /// compared ignoring case, so "aistudio=true" gives true.
        /// </summary>
        private static bool ParseAIStudio(string value)
        {
            if (string.IsNullOrWhiteSpace(value))
                return false;

            string[] parts = value.Split(new[] { '=' }, 2);

            if (parts.Length != 2)
                throw new ArgumentException("AIStudio argument must be in the format AIStudio=True.");

            if (!parts[0].Equals("AIStudio", StringComparison.OrdinalIgnoreCase))
                throw new ArgumentException("First argument must start with AIStudio=.");

            if (!bool.TryParse(parts[1], out bool result))
                throw new ArgumentException("AIStudio value must be True or False.");

            return result;
        }
    }
}
