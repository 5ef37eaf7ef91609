// Stands in for Act.Framework.PickLists.PickList (outside code that can't be had): a named list of entries
// offered for a field (e.g. an activity type's Regarding list, ActivityManager.GetRegardingPicklist).
namespace Act.Framework.PickLists
{
    public class PickList
    {
        public PickList() { Items = new PickListItemCollection(); }

        internal PickList(string name, string[] items) : this()
        {
            Name = name;
            foreach (string item in items) Items.Add(new PickListItem(item));
        }

        internal PickList(PickListType type, string name, string description) : this()
        {
            Type = type;
            Name = name;
            Description = description;
        }

        public string Name { get; internal set; }

        /// <summary>The list's ID: a stable key made from its name (the data file keeps lists by name).</summary>
        public System.Guid ID { get { return IdOf(Name); } }

        internal static System.Guid IdOf(string name)
        {
            if (string.IsNullOrEmpty(name)) return System.Guid.Empty;
            using (System.Security.Cryptography.MD5 md5 = System.Security.Cryptography.MD5.Create())
                return new System.Guid(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(name.ToUpperInvariant())));
        }

        public string Description { get; set; }

        public PickListType Type { get; internal set; }

        /// <summary>Whether users may change the list's entries (true unless the list was made otherwise).</summary>
        public bool IsEditable { get; set; } = true;

        /// <summary>The entries offered, in order.</summary>
        public PickListItemCollection Items { get; private set; }

        public override string ToString() { return Name; }
    }
}
