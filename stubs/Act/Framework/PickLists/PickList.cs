// Stands in for Act.Framework.PickLists.PickList (outside code that can't be had): a named list of entries
// offered for a field (e.g. an activity type's Regarding list, ActivityManager.GetRegardingPicklist).
namespace Act.Framework.PickLists
{
    public class PickList
    {
        public PickList() { Items = new string[0]; }

        internal PickList(string name, string[] items) { Name = name; Items = items; }

        public string Name { get; private set; }

        /// <summary>The entries offered, in order.</summary>
        public string[] Items { get; private set; }

        public override string ToString() { return Name; }
    }
}
