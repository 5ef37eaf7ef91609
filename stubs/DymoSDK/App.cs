// Stand-in for DymoSDK.App: the SDK's start; Init prepares it once.
namespace DymoSDK
{
    public static class App
    {
        public static bool IsInitialized { get; private set; }

        public static void Init() { IsInitialized = true; }
    }
}
