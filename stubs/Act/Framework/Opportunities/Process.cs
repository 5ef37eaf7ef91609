// Stands in for Act.Framework.Opportunities.Process: the sales process a stage belongs to (the stand-in has one).
namespace Act.Framework.Opportunities
{
    public class Process : System.Collections.IEnumerable
    {
        internal const string StandardName = "Standard Sales Process";

        internal Process(string name) : this(name, new Stage[0]) { }
        internal Process(string name, Stage[] stages) { Name = name; Stages = stages; }

        public string Name { get; private set; }

        /// <summary>The stages of the process, in order.</summary>
        public Stage[] Stages { get; private set; }

        /// <summary>The stages, in order (a process lists its stages).</summary>
        public System.Collections.IEnumerator GetEnumerator() { return Stages.GetEnumerator(); }

        public override string ToString() { return Name; }
    }
}
