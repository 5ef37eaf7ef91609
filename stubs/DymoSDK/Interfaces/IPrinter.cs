// Stand-in for DymoSDK.Interfaces.IPrinter: a label printer the system knows.
namespace DymoSDK.Interfaces
{
    public interface IPrinter
    {
        string Name { get; }
        bool IsTwinTurbo { get; }
    }
}
