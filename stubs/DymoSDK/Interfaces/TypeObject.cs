// Stand-in for DymoSDK.Interfaces.TypeObject: the kinds of object a label holds.
namespace DymoSDK.Interfaces
{
    public enum TypeObject
    {
        TEXT,
        ADDRESS,
        BARCODE,
        EMPLOYEE_NAME_AND_ADDRESS,
        GRAPHIC,
        IMAGE,
        SHAPE,
        Barcode2D,
        Line,
        Rectangle,
        Table,
        UNKNOWN
    }
}
