// Stand-in for the DYMO SDK's label object: an element of the label file named ...Object, with its
// Name and the text elements that hold its value.
using System.Xml.Linq;
using DymoSDK.Interfaces;

namespace DymoSDK.Implementations
{
    public class LabelObject : ILabelObject
    {
        internal LabelObject(XElement element)
        {
            Element = element;
            XElement name = Child(element, "Name");
            Name = name == null ? string.Empty : name.Value;
            Type = TypeOf(element.Name.LocalName);
        }

        internal XElement Element { get; private set; }

        public string Name { get; private set; }

        public TypeObject Type { get; private set; }

        private static TypeObject TypeOf(string elementName)
        {
            switch (elementName.ToUpperInvariant())
            {
                case "TEXTOBJECT": return TypeObject.TEXT;
                case "ADDRESSOBJECT": return TypeObject.ADDRESS;
                case "BARCODEOBJECT": return TypeObject.BARCODE;
                case "QRCODEOBJECT": case "BARCODE2DOBJECT": return TypeObject.Barcode2D;
                case "LINEOBJECT": return TypeObject.Line;
                case "RECTANGLEOBJECT": return TypeObject.Rectangle;
                case "TABLEOBJECT": return TypeObject.Table;
                case "IMAGEOBJECT": return TypeObject.IMAGE;
                case "SHAPEOBJECT": return TypeObject.SHAPE;
                case "GRAPHICOBJECT": return TypeObject.GRAPHIC;
                default: return TypeObject.UNKNOWN;
            }
        }

        internal static XElement Child(XElement element, string localName)
        {
            foreach (XElement e in element.Elements())
                if (e.Name.LocalName == localName) return e;
            return null;
        }
    }
}
