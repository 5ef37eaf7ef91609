// Stands in for DevExpress.XtraEditors.Mask.MaskSettings (outside code that can't be had): an editor's mask
// settings as named values (Set("mask", "d")); Get reads back what was set.
namespace DevExpress.XtraEditors.Mask
{
    public class MaskSettings
    {
        private readonly System.Collections.Generic.Dictionary<string, object> values =
            new System.Collections.Generic.Dictionary<string, object>(System.StringComparer.OrdinalIgnoreCase);

        public void Set(string name, object value) { values[name] = value; }

        public object Get(string name)
        {
            object value;
            return values.TryGetValue(name, out value) ? value : null;
        }
    }
}
