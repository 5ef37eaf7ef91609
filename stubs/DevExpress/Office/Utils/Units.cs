// Stands in for DevExpress.Office.Utils.Units (outside code that can't be had): unit conversions (a document unit is 1/300 inch).
namespace DevExpress.Office.Utils
{
    public static class Units
    {
        public static float InchesToDocumentsF(float value) { return value * 300f; }
        public static float DocumentsToInchesF(float value) { return value / 300f; }
    }
}
