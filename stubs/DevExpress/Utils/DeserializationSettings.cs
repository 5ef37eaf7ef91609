// Stands in for DevExpress.Utils.DeserializationSettings (outside code that can't be had): runs a layout load the
// program trusts (the stand-in's layout loads have no type checks to lift).
namespace DevExpress.Utils
{
    public static class DeserializationSettings
    {
        public static void InvokeTrusted(System.Action action) { action(); }
    }
}
