// Stands in for Act.Framework.Opportunities.Stage (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Opportunities
{
    public class Stage
    {
        public Stage() { }
        internal Stage(string name) { Name = name; }

        /// <summary>The stage's name (the Stage field of an opportunity).</summary>
        public string Name { get; private set; }

        public override string ToString() { return Name ?? ""; }
    }
}
