// Stands in for Act.Framework.ComponentModel.AggregationType: whether a company's or group's list (of histories,
// notes) holds only its own records (None) or also those of its contacts (Union).
namespace Act.Framework.ComponentModel
{
    public enum AggregationType
    {
        None = 0,
        Union = 1
    }
}
