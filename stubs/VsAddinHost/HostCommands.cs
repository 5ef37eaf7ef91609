// Part of the Visual Studio host example: Visual Studio's command table (EnvDTE.Commands); Item throws for a name it does not hold, as Visual Studio's does.
using System;
using System.Collections.Generic;
using EnvDTE;

namespace VsAddinHost
{
    public class HostCommands
    {
        private readonly Dictionary<string, HostCommand> commands = new Dictionary<string, HostCommand>(StringComparer.OrdinalIgnoreCase);

        public Command Item(object index, int ID)
        {
            HostCommand command;
            if (!commands.TryGetValue(index.ToString(), out command))
                throw new ArgumentException("No command named " + index);
            return Facade.As<Command>(command);
        }

        public Command AddNamedCommand(AddIn AddInInstance, string Name, string ButtonText, string Tooltip, bool MSOButton, int Bitmap, object[] ContextUIGUIDs, int vsCommandDisabledFlagsValue)
        {
            var command = new HostCommand(AddInInstance.ProgID + "." + Name, ButtonText, Tooltip);
            commands.Add(command.Name, command);
            return Facade.As<Command>(command);
        }
    }
}
