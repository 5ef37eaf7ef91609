// Stands in for Act.Framework.Teams.Team (outside code that can't be had): a team of users whose calendars are shown
// together (a row of the Team table of the data file: Name, UserIDs).
namespace Act.Framework.Teams
{
    public class Team
    {
        internal readonly Record Record;
        private readonly ActFramework framework;

        internal Team(ActFramework framework, Record record) { this.framework = framework; Record = record; }

        public System.Guid ID { get { return Record.ID; } }

        public string Name { get { return Record.Get<string>("Name", ""); } }

        /// <summary>The team's description (its row's Description).</summary>
        public string Description { get { return Record.Get<string>("Description", ""); } }

        /// <summary>The team's users (the UserIDs of its row that name a user).</summary>
        public Act.Framework.Users.User[] Roster
        {
            get
            {
                System.Collections.Generic.List<Act.Framework.Users.User> users = new System.Collections.Generic.List<Act.Framework.Users.User>();
                foreach (Record u in framework.Store.Records("User"))
                    if (Record.LinksTo("UserIDs", u.ID)) users.Add(new Act.Framework.Users.User(u));
                return users.ToArray();
            }
        }

        public override string ToString() { return Name; }
    }
}
