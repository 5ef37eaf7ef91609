// Stands in for Act.Framework.Database.FieldSecurityAccessListItem: a user's or team's access to a field
// (FieldDescriptorManager.SecurityGetUsers/SecurityGetTeams); changed items are saved with SecuritySetUsers/Teams.
namespace Act.Framework.Database
{
    public class FieldSecurityAccessListItem
    {
        public FieldSecurityAccessListItem() { }

        internal FieldSecurityAccessListItem(string name, FieldSecurityAccessEnum access, FieldSecurityPermissionEnum permission)
        {
            Name = name;
            Access = access;
            Permission = permission;
        }

        /// <summary>The user's or team's name.</summary>
        public string Name { get; set; }

        public FieldSecurityAccessEnum Access { get; set; }

        /// <summary>Where the access comes from; Sys marks an item whose access was set to be saved.</summary>
        public FieldSecurityPermissionEnum Permission { get; set; }

        public override string ToString() { return Name; }
    }
}
