// Stands in for Microsoft.Office.Interop.Outlook.PropertyAccessor: the MAPI properties of an item, by schema name.
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Outlook
{
    public class PropertyAccessor
    {
        private readonly Dictionary<string, object> values = new Dictionary<string, object>();

        public void SetProperty(string SchemaName, object Value) { values[SchemaName] = Value; }

        public object GetProperty(string SchemaName)
        {
            object v;
            return values.TryGetValue(SchemaName, out v) ? v : null;
        }
    }
}
