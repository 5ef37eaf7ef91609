// Stands in for Janus.Windows.Common.Layouts.PropertyValue: turns the text typed for a value into
// the column's type.
using System;
using System.ComponentModel;
using System.Globalization;

namespace Janus.Windows.Common.Layouts
{
    public static class PropertyValue
    {
        public static object ConvertValue(string text, Type type)
        {
            if (type == typeof(string))
                return text;
            if (text == null || text.Length == 0)
                return null;
            return TypeDescriptor.GetConverter(type).ConvertFromString(null, CultureInfo.CurrentCulture, text);
        }
    }
}
