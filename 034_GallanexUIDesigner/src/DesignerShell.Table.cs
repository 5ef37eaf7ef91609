using System.Windows.Forms;
using Act.Framework;
using Act.Framework.CustomEntities;
using Gallanex.Common.Classes;

namespace Gallanex.UI.Designer
{
    /// <summary>
    /// The constructors the record edit forms and ACTAPPFunctions call with the ACT! table and the
    /// application: the shell itself works from the framework and the entity, so it opens (or
    /// creates) the layout as the entity constructor does and keeps the table and application.
    /// </summary>
    public partial class DesignerShell
    {
        public DesignerShell(string fileName, Form cForm, ACTData.ACTTableName hostTableName, string entityName,
            Act.UI.ActApplication hostApplication, ActFramework hostFramework, CustomEntityDescriptor cEntitydescriptor,
            bool lAutoSave, bool lAutoClose)
            : this(fileName, cForm, entityName, hostFramework, cEntitydescriptor, lAutoSave, lAutoClose)
        {
            HostTableName = hostTableName;
            HostApplication = hostApplication;
        }

        public DesignerShell(string fileName, Form cForm, ACTData.ACTTableName hostTableName, string entityName,
            Act.UI.ActApplication hostApplication, ActFramework hostFramework, CustomEntityDescriptor cEntitydescriptor)
            : this(fileName, cForm, hostTableName, entityName, hostApplication, hostFramework, cEntitydescriptor, false, false)
        {
        }

        /// <summary>The ACT! table of the record form the layout is for.</summary>
        public ACTData.ACTTableName HostTableName { get; private set; }

        /// <summary>The ACT! application the designer was opened from.</summary>
        public Act.UI.ActApplication HostApplication { get; private set; }
    }
}
