// Stands in for Act.Framework.MutableEntities.DecimalPrecisionAttribute: the digits of a decimal field left and right
// of the decimal point.
namespace Act.Framework.MutableEntities
{
    public class DecimalPrecisionAttribute : System.Attribute
    {
        public DecimalPrecisionAttribute(int left, int right) { Left = left; Right = right; }

        public int Left { get; private set; }
        public int Right { get; private set; }

        // The names the field-definition code reads them by.
        public int LeftPrecision { get { return Left; } }
        public int RightPrecision { get { return Right; } }
    }
}
