// Stands in for Act.Framework.Opportunities.Stage (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Opportunities
{
    public class Stage
    {
        public Stage() { }
        internal Stage(string name) { Name = name; }

        /// <summary>The stage's name (the Stage field of an opportunity).</summary>
        public string Name { get; private set; }

        /// <summary>What the stage is (the stand-in's stages come from the opportunities' Stage field: its name).</summary>
        public string Description { get { return Name ?? ""; } }

        /// <summary>The sales process of the stage (the stand-in's stages all belong to one, "Standard Sales Process").</summary>
        public Process Process { get { return new Process(Process.StandardName); } }

        /// <summary>The stage's ID (the same for every stage of one name).</summary>
        public System.Guid ID
        {
            get
            {
                using (System.Security.Cryptography.MD5 md5 = System.Security.Cryptography.MD5.Create())
                    return new System.Guid(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes((Name ?? "").ToUpperInvariant())));
            }
        }

        public override string ToString() { return Name ?? ""; }
    }
}
