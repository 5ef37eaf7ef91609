// Stand-in for Act.Framework.Roles.RoleManager: the roles users can have.
namespace Act.Framework.Roles
{
    public class RoleManager
    {
        internal RoleManager() { }

        public Role Role_Administrator { get { return Role.Named("Administrator"); } }
        public Role Role_Manager { get { return Role.Named("Manager"); } }
        public Role Role_Standard { get { return Role.Named("Standard"); } }
        public Role Role_Browse { get { return Role.Named("Browse"); } }
    }
}
