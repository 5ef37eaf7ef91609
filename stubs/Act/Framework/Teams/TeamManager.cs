// Stands in for Act.Framework.Teams.TeamManager (ActFramework.Teams; outside code that can't be had): the teams of the
// database, the rows of the Team table of the data file (none where the file has no such table).
namespace Act.Framework.Teams
{
    public class TeamManager
    {
        private readonly ActFramework framework;

        internal TeamManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The team with the ID (null where the database has none).</summary>
        public Team GetTeam(System.Guid id)
        {
            foreach (Team t in Teams) if (t.ID == id) return t;
            return null;
        }

        public Team[] Teams
        {
            get
            {
                System.Collections.Generic.List<Team> all = new System.Collections.Generic.List<Team>();
                if (framework.Store.Table("Team") != null)
                    foreach (Record r in framework.Store.Records("Team")) all.Add(new Team(framework, r));
                return all.ToArray();
            }
        }
    }
}
