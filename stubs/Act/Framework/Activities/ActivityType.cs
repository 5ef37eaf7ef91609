// Stand-in for Act.Framework.Activities.ActivityType: a kind of activity (call, meeting, to-do ...).
namespace Act.Framework.Activities
{
    public class ActivityType
    {
        public string Name { get; private set; }

        internal ActivityType(string name) { Name = name; }

        /// <summary>The type's number: its position among the database's types (as GetActivityType(int) takes it).</summary>
        public int ActivityTypeId { get; internal set; }

        /// <summary>False for a type the database keeps but no longer offers (its IsActive column).</summary>
        public bool IsActive { get; internal set; } = true;

        /// <summary>The type's key: the same for the same type name in every run (the data file's types have no key of their own).</summary>
        public System.Guid ActivityTypeGuid
        {
            get
            {
                using (System.Security.Cryptography.MD5 md5 = System.Security.Cryptography.MD5.Create())
                    return new System.Guid(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes("ActivityType:" + Name.ToUpperInvariant())));
            }
        }

        /// <summary>True for a type the database's users added (one after the built-in Call, Meeting and To-do).</summary>
        public bool IsCustom { get { return ActivityTypeId > (int)StandardActivityType.ToDo; } }

        private static System.Drawing.Image blank;

        /// <summary>The type's 16x16 icon; the data file holds none, so a blank one.</summary>
        public System.Drawing.Image Image { get { return blank ?? (blank = new System.Drawing.Bitmap(16, 16)); } }

        public override string ToString() { return Name; }
    }
}
