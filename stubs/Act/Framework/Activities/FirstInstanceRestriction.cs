// Stand-in for Act.Framework.Activities.FirstInstanceRestriction: which occurrences of recurring
// activities a task list holds.
namespace Act.Framework.Activities
{
    public enum FirstInstanceRestriction { Include }
}
