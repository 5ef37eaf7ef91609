// Stands in for Act.Framework.Database.TriggerType: what a field trigger runs.
namespace Act.Framework.Database
{
    public enum TriggerType
    {
        None,
        Alert,
        Program,
        Template
    }
}
