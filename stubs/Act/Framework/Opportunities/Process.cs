// Stands in for Act.Framework.Opportunities.Process: the sales process a stage belongs to (the stand-in has one).
namespace Act.Framework.Opportunities
{
    public class Process : System.Collections.IEnumerable
    {
        internal const string StandardName = "Standard Sales Process";

        internal Process(string name) : this(name, new Stage[0]) { }
        internal Process(string name, Stage[] stages) { Name = name; Stages = new StageCollection(stages); }

        public string Name { get; private set; }

        /// <summary>The process's ID (the same for every process of one name).</summary>
        public System.Guid ID
        {
            get
            {
                using (System.Security.Cryptography.MD5 md5 = System.Security.Cryptography.MD5.Create())
                    return new System.Guid(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes("PROCESS:" + (Name ?? "").ToUpperInvariant())));
            }
        }

        /// <summary>What the process is (the stand-in's one process: its name).</summary>
        public string Description { get { return Name; } }

        /// <summary>The stages of the process, in order.</summary>
        public StageCollection Stages { get; private set; }

        /// <summary>The stages, in order (a process lists its stages).</summary>
        public System.Collections.IEnumerator GetEnumerator() { return ((System.Collections.IEnumerable)Stages).GetEnumerator(); }

        public override string ToString() { return Name; }
    }
}
