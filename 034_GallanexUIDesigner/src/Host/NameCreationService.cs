using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;

namespace Gallanex.UI.Designer.Host
{
    /// <summary>Gives new components unique names (Button1, Button2, ...) inside a container.</summary>
    public class NameCreationService : INameCreationService
    {
        public string CreateName(IContainer container, Type dataType)
        {
            string baseName = dataType.Name;
            int i = 1;
            if (container != null)
            {
                while (container.Components[baseName + i.ToString()] != null)
                    i++;
            }
            return baseName + i.ToString();
        }

        public bool IsValidName(string name)
        {
            if (string.IsNullOrEmpty(name) || !char.IsLetter(name[0]) && name[0] != '_')
                return false;
            foreach (char c in name)
                if (!char.IsLetterOrDigit(c) && c != '_')
                    return false;
            return true;
        }

        public void ValidateName(string name)
        {
            if (!IsValidName(name))
                throw new ArgumentException("Invalid name: " + name);
        }
    }
}
