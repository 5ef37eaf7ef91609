// Stand-in for DymoSDK.Interfaces.ILabelObject: an object of a label, by its name and kind.
namespace DymoSDK.Interfaces
{
    public interface ILabelObject
    {
        string Name { get; }
        TypeObject Type { get; }
    }
}
