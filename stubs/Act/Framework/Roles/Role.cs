// Stand-in for Act.Framework.Roles.Role: a user role; roles of one name are equal.
namespace Act.Framework.Roles
{
    public class Role
    {
        public string Name { get; private set; }

        internal Role(string name) { Name = name; }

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
