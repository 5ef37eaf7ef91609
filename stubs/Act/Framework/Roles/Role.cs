// Stand-in for Act.Framework.Roles.Role: a user role; one object per role name, and roles of one name are equal.
namespace Act.Framework.Roles
{
    public class Role
    {
        public string Name { get; private set; }

        internal Role(string name) { Name = name; }

        private static readonly System.Collections.Generic.Dictionary<string, Role> Known =
            new System.Collections.Generic.Dictionary<string, Role>(System.StringComparer.OrdinalIgnoreCase);

        /// <summary>The one role object of a name, as callers compare roles with Is.</summary>
        internal static Role Named(string name)
        {
            lock (Known)
            {
                Role role;
                if (!Known.TryGetValue(name, out role)) { role = new Role(name); Known.Add(name, role); }
                return role;
            }
        }

        public override bool Equals(object obj)
        {
            Role other = obj as Role;
            return other != null && string.Equals(other.Name, Name, System.StringComparison.OrdinalIgnoreCase);
        }

        public override int GetHashCode() { return Name.ToUpperInvariant().GetHashCode(); }

        /// <summary>Roles of one name are equal (as Equals); null equals only null.</summary>
        public static bool operator ==(Role a, Role b) { return ReferenceEquals(a, null) ? ReferenceEquals(b, null) : a.Equals(b); }
        public static bool operator !=(Role a, Role b) { return !(a == b); }

        public override string ToString() { return Name; }
    }
}
