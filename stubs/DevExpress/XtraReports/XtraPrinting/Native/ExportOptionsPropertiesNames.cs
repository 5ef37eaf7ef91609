// Stands in for DevExpress.XtraPrinting.Native.ExportOptionsPropertiesNames (outside code that can't be had): the
// names of the export options' properties; the project's files name the class (using static) but use none of them.
namespace DevExpress.XtraPrinting.Native
{
    public static class ExportOptionsPropertiesNames
    {
    }
}
