// Stand-in for Act.UI.UIGroupManager: shows the group views.
namespace Act.UI
{
    public class UIGroupManager
    {
        private readonly ActApplication app;

        internal UIGroupManager(ActApplication app) { this.app = app; }

        public void ShowDetailView() { app.ShowView("Act.UI.IGroupDetailView"); }
        public void ShowListView() { app.ShowView("Act.UI.IGroupListView"); }

        /// <summary>Makes the group the current one and shows it in the group detail view.</summary>
        public void ShowGroup(Act.Framework.Groups.Group group) { app.ApplicationState.CurrentGroup = group; ShowDetailView(); }

        /// <summary>A new group, shown in the group detail view.</summary>
        public void CreateGroup() { ShowGroup(app.ActFramework.Groups.CreateGroup()); }

        /// <summary>A copy of the group (its fields and contacts), written and shown.</summary>
        public void DuplicateGroup(Act.Framework.Groups.Group group)
        {
            if (group == null) throw new System.ArgumentNullException("group");
            ShowGroup(new Act.Framework.Groups.Group(group.CopyRecord()));
        }

        /// <summary>Asks for a group and adds the contacts to it.</summary>
        public void ShowAddContactsToGroup(Act.Framework.Contacts.ContactList contacts)
        {
            Act.Framework.Groups.Group group = UIChooser.Choose(app, "Add Contacts to Group", app.ActFramework.Groups.GetAll());
            if (group == null || contacts == null) return;
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> members = group.GetContacts().Items;
            foreach (Act.Framework.Contacts.Contact c in contacts) if (!members.Exists(m => m.ID == c.ID)) members.Add(c);
            group.Record.SetLinks("ContactIDs", members);
            group.Update();
        }
    }
}
